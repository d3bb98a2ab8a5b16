#!/usr/bin/env bash
# XPA's commands on Linux, from the checkout's root:
#   ./xpa.sh build    builds every project (XPA.sln)
#   ./xpa.sh server   builds, starts MariaDB and loads the schema where they aren't yet, then runs the server under Mono
#   ./xpa.sh test     builds, starts MariaDB with a fresh database and the server, runs the tests, and prints "N passed, N failed"
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
db_dir="$root/.mariadb"                  # MariaDB's data, kept out of git
db_sock="/tmp/xpa-mariadb.sock"
db_port=3307                             # the port in the server's DATABASE_CONNECTION_STRING
export MONO_IOMAP=all

build() { dotnet build "$root/XPA.sln" -nologo -v:q; }

database() { # $1: "fresh" drops the database and loads the schema anew
  if ! mariadb-admin --no-defaults --socket="$db_sock" -uroot ping >/dev/null 2>&1; then
    [ -d "$db_dir/mysql" ] || mariadb-install-db --no-defaults --user="$(id -un)" --datadir="$db_dir" >/dev/null
    mariadbd --no-defaults --user="$(id -un)" --datadir="$db_dir" --socket="$db_sock" --port=$db_port \
      --bind-address=127.0.0.1 --character-set-server=utf8mb4 >"$db_dir.log" 2>&1 &
    for _ in $(seq 60); do mariadb-admin --no-defaults --socket="$db_sock" -uroot ping >/dev/null 2>&1 && break; sleep 1; done
  fi
  local sql="mariadb --no-defaults --socket=$db_sock -uroot"
  [ "${1:-}" = fresh ] && $sql -e "DROP DATABASE IF EXISTS xpa"
  if [ -z "$($sql -N -e "SHOW DATABASES LIKE 'xpa'")" ]; then
    $sql -e "CREATE DATABASE xpa; CREATE USER IF NOT EXISTS 'xpa'@'localhost' IDENTIFIED BY 'xpa';
             CREATE USER IF NOT EXISTS 'xpa'@'127.0.0.1' IDENTIFIED BY 'xpa';
             GRANT ALL ON xpa.* TO 'xpa'@'localhost'; GRANT ALL ON xpa.* TO 'xpa'@'127.0.0.1';"
    $sql xpa < "$root/002_DataBase/src/schema.sql"
  fi
}

server_exe="$root/001_XPAServer/src/bin/Debug/net48/XPAServer.exe"

case "${1:-}" in
  build) build ;;
  server) build; database; exec mono "$server_exe" ;;
  test)
    build
    database fresh
    mono "$server_exe" & server=$!
    trap 'kill $server 2>/dev/null' EXIT
    for _ in $(seq 60); do (exec 3<>/dev/tcp/127.0.0.1/8731) 2>/dev/null && break; sleep 1; done
    tests="$root/tests/bin/Debug/net48"
    status=0
    packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
    mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" "$tests/XPATests.dll" -xml "$tests/results.xml" || status=$?
    grep -o '<assembly [^>]*' "$tests/results.xml" | sed -E 's/.* passed="([0-9]+)" failed="([0-9]+)".*/\1 passed, \2 failed/'
    exit $status ;;
  *) sed -n '2,5p' "$0"; exit 2 ;;
esac
