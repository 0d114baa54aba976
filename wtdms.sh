#!/usr/bin/env bash
# ./wtdms.sh test   builds the program, the stand-ins and the tests, and runs the tests on a fresh
#                   test database (wtdms_test) under Xvfb.
# ./wtdms.sh start  builds and starts the program on the database wtdms, loading the schema when
#                   the database is absent.
# Both install what is missing (Mono, MariaDB, Xvfb, a Chinese font) and start MariaDB first.
set -euo pipefail
cd "$(dirname "$0")"
schema=001_WTDMS/src/WTDMS.sql

setup() {
  local packages="mono-runtime mono-devel libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil
    libmono-system-xml-linq4.0-cil mariadb-server xvfb xauth fonts-wqy-zenhei"
  if ! dpkg -s $packages >/dev/null 2>&1; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $packages >/dev/null
  fi
  mysqladmin ping >/dev/null 2>&1 || service mariadb start >/dev/null
  mysql -e "CREATE USER IF NOT EXISTS 'wtdms'@'localhost' IDENTIFIED BY 'wtdms';
            CREATE USER IF NOT EXISTS 'wtdms'@'127.0.0.1' IDENTIFIED BY 'wtdms';
            GRANT ALL ON \`wtdms%\`.* TO 'wtdms'@'localhost';
            GRANT ALL ON \`wtdms%\`.* TO 'wtdms'@'127.0.0.1';"
}

case "${1:-}" in
  test)
    setup
    mysql -e 'DROP DATABASE IF EXISTS `wtdms_test`'
    sed 's/`wtdms`/`wtdms_test`/g' "$schema" | mysql
    dotnet build tests/WTDMS.Tests.vbproj -nologo -v q
    console="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
    status=0
    xvfb-run -a -s "-screen 0 1600x1200x24" mono "$console" tests/bin/Debug/net48/WTDMS.Tests.dll -noshadow \
      | tee /tmp/wtdms-tests.log | grep -vE '^(INSERT INTO| START TRANSACTION;| COMMIT;)' || status=$?
    summary=$(grep -oE 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+' /tmp/wtdms-tests.log | tail -1)
    [[ $summary =~ Total:\ ([0-9]+),\ Errors:\ ([0-9]+),\ Failed:\ ([0-9]+),\ Skipped:\ ([0-9]+) ]] || exit 1
    echo "$((BASH_REMATCH[1] - BASH_REMATCH[2] - BASH_REMATCH[3] - BASH_REMATCH[4])) passed, $((BASH_REMATCH[2] + BASH_REMATCH[3])) failed, ${BASH_REMATCH[4]} skipped"
    exit $status
    ;;
  start)
    setup
    mysql -e 'USE `wtdms`' 2>/dev/null || mysql < "$schema"
    dotnet build 001_WTDMS/src/WTDMS.vbproj -nologo -v q
    cd 001_WTDMS/src/bin/Debug/net48
    if [ -n "${DISPLAY:-}" ]; then exec mono WTDMS.exe; else exec xvfb-run -a -s "-screen 0 1600x1200x24" mono WTDMS.exe; fi
    ;;
  *)
    echo "usage: $0 test|start" >&2
    exit 2
    ;;
esac
