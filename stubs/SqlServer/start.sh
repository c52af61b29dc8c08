#!/usr/bin/env bash
# Starts the SQL Server replacement: MariaDB on loopback (data outside the repository), then the
# TDS server of this folder on 127.0.0.1:14330 (user sa, password obvito), which hands every
# statement on to MariaDB. Does nothing for a part that is already running.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
base=${OBVITO_MARIADB_DIR:-/var/tmp/obvito-mariadb}
mport=${OBVITO_MARIADB_PORT:-13306}
port=${OBVITO_SQL_PORT:-14330}
password=${OBVITO_SQL_PASSWORD:-obvito}
sock=$base/mariadbd.sock

listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }

if ! command -v mariadbd >/dev/null; then
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q mariadb-server
fi

if ! listening "$mport"; then
  mkdir -p "$base"
  cat > "$base/my.cnf" <<CNF
[mariadbd]
user=root
datadir=$base/data
socket=$sock
pid-file=$base/mariadbd.pid
log-error=$base/mariadbd.err
port=$mport
bind-address=127.0.0.1
lower_case_table_names=1
character-set-server=utf8mb4
collation-server=utf8mb4_unicode_ci
innodb_strict_mode=0
innodb_autoinc_lock_mode=0
lock_wait_timeout=60
sql_mode=NO_ENGINE_SUBSTITUTION
log_bin_trust_function_creators=1
max_allowed_packet=256M
max_connections=2100
innodb_buffer_pool_size=256M
skip-name-resolve
CNF
  if [ ! -d "$base/data/mysql" ]; then
    mariadb-install-db --defaults-file="$base/my.cnf" --auth-root-authentication-method=socket >"$base/install.log" 2>&1
  fi
  nohup mariadbd --defaults-file="$base/my.cnf" >>"$base/mariadbd.out" 2>&1 &
  for _ in $(seq 1 60); do listening "$mport" && break; sleep 1; done
  listening "$mport" || { echo "MariaDB did not start; see $base/mariadbd.err" >&2; exit 1; }
  mariadb --socket="$sock" -uroot <<SQL
CREATE USER IF NOT EXISTS 'obvito'@'127.0.0.1' IDENTIFIED BY 'obvito';
GRANT ALL PRIVILEGES ON *.* TO 'obvito'@'127.0.0.1' WITH GRANT OPTION;
SQL
fi

if ! listening "$port"; then
  out=$base/sqlserver-bin
  dotnet build "$here/SqlServer.vbproj" -nologo -v q -c Release -o "$out" >"$base/sqlserver-build.log" 2>&1 \
    || { cat "$base/sqlserver-build.log" >&2; exit 1; }
  nohup dotnet "$out/SqlServer.dll" --port "$port" --user sa --password "$password" \
    --mariadb "Server=127.0.0.1;Port=$mport;User ID=obvito;Password=obvito" ${OBVITO_SQL_TRACE:+--trace} >>"$base/sqlserver.log" 2>&1 &
  echo $! >"$base/sqlserver.pid"
  for _ in $(seq 1 60); do listening "$port" && break; sleep 1; done
  listening "$port" || { echo "The SQL Server replacement did not start; see $base/sqlserver.log" >&2; exit 1; }
fi
