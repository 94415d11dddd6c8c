#!/usr/bin/env bash
# Shared steps of scripts/test.sh and scripts/start.sh: packages, build, services on this machine.
set -euo pipefail
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
RUN="$ROOT/run"            # state of this machine's services (logs, data, settings); not tracked
export MONO_IOMAP=all
export PATH="$PATH:/usr/sbin:/sbin"     # mariadbd

# SQL Server stand-in (stubs/SqlServer) on this machine, over a private MariaDB; database names the settings use.
SQL_PORT=${SQL_PORT:-14330}
DB_SYSTEM=${DB_SYSTEM:-dbSistema}      # system / "book" database (SystemConnectionString)
DB_ESTUDER=${DB_ESTUDER:-dbEstuder}    # users database (EstuderConnectionString)
DB_PASS=${DB_PASS:-dbPassword}         # password database (PassConnectionString)
SQL_USER=lorvavex SQL_PASSWORD=lorvavex
SQL_ENV="$RUN/sqlserver.env"           # the values above and the connection strings, for the settings and the tests

# Licence web service stand-in (stubs/LicenseService, always refuses) and the program's settings for this machine.
export LICENSE_PORT=${LICENSE_PORT:-14331}    # also read by the tests, which hand in their own licence client
PROGRAM_DIR="$ROOT/LORVAVEX.MINETRA.Satelites.Dalvatix/src/bin/Debug"

# The SAT's FTP lists (certificates CSD.txt, approved folios foliosCFD.txt) served from run/ftp by pyftpdlib, and an
# SMTP sink (aiosmtpd) that keeps each message in the maildir run/mail; the tests read both folders.
FTP_PORT=${FTP_PORT:-14332}
SMTP_PORT=${SMTP_PORT:-14333}
export SAT_FTP_DIR="$RUN/ftp" SMTP_MAILDIR="$RUN/mail" SMTP_PORT
SAT_FTP_PATH=agti_servicio_ftp/verifica_comprobante_ftp
export LORVAVEX_SETTINGS_DIR="$PROGRAM_DIR"    # where CLS_Config99("Lorvavex").Read() finds Lorvavex.config.xml

# Stamping provider (PAC) stand-in (stubs/Pac: checks the seal, stamps and cancels); the program finds it at the setting PacUrl.
PAC_PORT=${PAC_PORT:-14334}

# pyftpdlib's server, read-only: anonymous (the SAT's lists) and the account xPruebasFTP logs in with.
FTP_SERVER='import sys
from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer
FTPHandler.authorizer = DummyAuthorizer()
FTPHandler.authorizer.add_anonymous(sys.argv[2])
FTPHandler.authorizer.add_user("<usuario>", "<contraseña>", sys.argv[2])
FTPServer(("127.0.0.1", int(sys.argv[1])), FTPHandler).serve_forever()'

need_packages() {
  local missing=()
  command -v mono >/dev/null || missing+=(mono-devel)
  command -v xvfb-run >/dev/null || missing+=(xvfb xauth)
  command -v xdotool >/dev/null || missing+=(xdotool)
  command -v mariadbd >/dev/null || missing+=(mariadb-server)
  command -v openssl >/dev/null || missing+=(openssl)
  /usr/bin/python3 -c "import pyftpdlib" 2>/dev/null || missing+=(python3-pyftpdlib)
  /usr/bin/python3 -c "import aiosmtpd" 2>/dev/null || missing+=(python3-aiosmtpd)
  if [ ${#missing[@]} -gt 0 ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${missing[@]}" >/dev/null
  fi
  if ! command -v cupsd >/dev/null; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq --no-install-recommends cups-daemon >/dev/null
  fi
}

build() {
  cd "$ROOT"
  dotnet build LORVAVEX.sln -nologo -v:q -clp:NoSummary
}

# MariaDB's socket (kept short: a Unix socket path has a length limit)
mariadb_socket() {
  local s="$RUN/mariadb.sock"
  [ ${#s} -le 100 ] || s="/tmp/lorvavex-$(echo "$RUN" | md5sum | cut -c1-8).sock"
  echo "$s"
}

start_mariadb() {
  local data="$RUN/mariadb" sock; sock=$(mariadb_socket)
  if [ ! -d "$data/mysql" ]; then
    mariadb-install-db --no-defaults --datadir="$data" --user=root --auth-root-authentication-method=normal \
      --skip-test-db >"$RUN/mariadb-install.log" 2>&1
  fi
  mariadbd --no-defaults --datadir="$data" --socket="$sock" --skip-networking --user=root \
    --pid-file="$RUN/mariadb.pid" --log-error="$RUN/mariadb.log" --lower-case-table-names=1 \
    --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci --transaction-isolation=READ-COMMITTED \
    --sql-mode=NO_BACKSLASH_ESCAPES,NO_ENGINE_SUBSTITUTION --innodb-strict-mode=0 --max-allowed-packet=256M \
    >>"$RUN/mariadb.log" 2>&1 &
  echo $! >"$RUN/mariadb.pid"
  for _ in $(seq 1 120); do
    mariadb-admin --no-defaults --socket="$sock" -uroot ping >/dev/null 2>&1 && return 0
    sleep 0.5
  done
  echo "MariaDB did not start; see $RUN/mariadb.log" >&2; return 1
}

STANDIN="$ROOT/stubs/SqlServer/bin/Debug/net10.0/SqlServerStandIn.dll"
LICENSE_STANDIN="$ROOT/stubs/LicenseService/bin/Debug/net10.0/LicenseServiceStandIn.dll"
PAC_STANDIN="$ROOT/stubs/Pac/bin/Debug/net10.0/PacStandIn.dll"

# database/<key>/*.sql into fresh databases: key system -> $DB_SYSTEM, estuder -> $DB_ESTUDER, pass -> $DB_PASS,
# any other folder -> $DB_<KEY> or the folder's own name. Files run in name order, batches split at GO lines.
load_databases() {
  local sock key var db files; sock=$(mariadb_socket)
  local keys=(system estuder pass)
  for d in "$ROOT"/database/*/; do [ -d "$d" ] && keys+=("$(basename "$d")"); done
  for key in $(printf '%s\n' "${keys[@]}" | awk '!seen[$0]++'); do
    var="DB_${key^^}"; db=${!var:-$key}
    files=(); for f in "$ROOT/database/$key"/*.sql; do [ -f "$f" ] && files+=("$f"); done
    dotnet "$STANDIN" load "$sock" "$db" "${files[@]}"
  done
}

write_sql_env() {
  local cs="Data Source=127.0.0.1,$SQL_PORT;User ID=$SQL_USER;Password=$SQL_PASSWORD;Initial Catalog="
  {
    echo "SQL_PORT=$SQL_PORT"
    echo "DB_SYSTEM=$DB_SYSTEM"; echo "DB_ESTUDER=$DB_ESTUDER"; echo "DB_PASS=$DB_PASS"
    echo "SQL_SYSTEM_CONNECTION='$cs$DB_SYSTEM'"
    echo "SQL_ESTUDER_CONNECTION='$cs$DB_ESTUDER'"
    echo "SQL_PASS_CONNECTION='$cs$DB_PASS'"
  } >"$SQL_ENV"
}

# One set of services per set of ports at a time: a second checkout on the same ports waits here until the first
# one's run has ended (the lock is held until the calling script exits) and its ports are free.
take_ports() {
  exec 9>"/tmp/lorvavex-services-$SQL_PORT.lock"
  flock 9
  local port
  for port in "$SQL_PORT" "$LICENSE_PORT" "$FTP_PORT" "$SMTP_PORT" "$PAC_PORT"; do
    for _ in $(seq 1 900); do
      (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null || break
      sleep 1
    done
  done
}

# Waits (20 s at the most) until a service listens on the port of this machine.
wait_port() {
  for _ in $(seq 1 100); do
    (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0
    sleep 0.2
  done
}

start_services() {
  mkdir -p "$RUN"
  stop_services
  take_ports
  start_mariadb
  load_databases
  dotnet "$STANDIN" serve "$SQL_PORT" "$(mariadb_socket)" >"$RUN/sqlserver.log" 2>&1 &
  echo $! >"$RUN/sqlserver.pid"
  wait_port "$SQL_PORT"
  write_sql_env
  set -a; source "$SQL_ENV"; set +a
  dotnet "$LICENSE_STANDIN" "$LICENSE_PORT" >"$RUN/licenseservice.log" 2>&1 &
  echo $! >"$RUN/licenseservice.pid"
  wait_port "$LICENSE_PORT"
  dotnet "$PAC_STANDIN" "$PAC_PORT" >"$RUN/pac.log" 2>&1 &
  echo $! >"$RUN/pac.pid"
  wait_port "$PAC_PORT"
  mkdir -p "$SAT_FTP_DIR/$SAT_FTP_PATH" "$SAT_FTP_DIR/catalogos" "$SMTP_MAILDIR"/{tmp,new,cur}
  /usr/bin/python3 -c "$FTP_SERVER" "$FTP_PORT" "$SAT_FTP_DIR" >"$RUN/ftp.log" 2>&1 &
  echo $! >"$RUN/ftp.pid"
  /usr/bin/python3 -m aiosmtpd -n -l "127.0.0.1:$SMTP_PORT" -c aiosmtpd.handlers.Mailbox "$SMTP_MAILDIR" >"$RUN/smtp.log" 2>&1 &
  echo $! >"$RUN/smtp.pid"
  wait_port "$FTP_PORT"
  wait_port "$SMTP_PORT"
  start_cups
  write_program_settings
}

# A printer for the screens that list the installed ones (PrinterSettings.InstalledPrinters asks CUPS): cupsd of
# cups-daemon on a socket in run/ (CUPS_SERVER) with one raw queue, "Impresora", that prints to /dev/null.
start_cups() {
  local c="$RUN/cups"
  mkdir -p "$c/spool" "$c/cache" "$c/state"; rm -f "$c/cups.sock"
  printf 'ServerRoot %s\nRequestRoot %s/spool\nCacheDir %s/cache\nStateDir %s/state\nErrorLog %s/error_log\nAccessLog %s/access_log\nPageLog %s/page_log\nFileDevice Yes\n' \
    "$c" "$c" "$c" "$c" "$c" "$c" "$c" >"$c/cups-files.conf"
  printf 'Listen %s/cups.sock\nLogLevel warn\n' "$c" >"$c/cupsd.conf"
  printf '<Printer Impresora>\nState Idle\nAccepting Yes\nDeviceURI file:///dev/null\n</Printer>\n' >"$c/printers.conf"
  /usr/sbin/cupsd -f -c "$c/cupsd.conf" -s "$c/cups-files.conf" >>"$c/error_log" 2>&1 &
  echo $! >"$RUN/cups.pid"
  export CUPS_SERVER="$c/cups.sock"
  for _ in $(seq 1 100); do [ -S "$CUPS_SERVER" ] && break; sleep 0.1; done
}

# The program's settings for this machine: Lorvavex.config.xml (CLS_Config99) and the licence-service address in
# eFacturas.exe.config (My.Settings), both in the program's folder; the address also in the configuration of the
# examples that hand in the program's licence client.
write_program_settings() {
  local x="<Lorvavex>
  <SystemConnectionString>$SQL_SYSTEM_CONNECTION</SystemConnectionString>
  <EstuderConnectionString>$SQL_ESTUDER_CONNECTION</EstuderConnectionString>
  <PassConnectionString>$SQL_PASS_CONNECTION</PassConnectionString>
  <Server>127.0.0.1,$SQL_PORT</Server>
  <Username>$SQL_USER</Username>
  <Password>$SQL_PASSWORD</Password>
  <DbSystem>$DB_SYSTEM</DbSystem>
  <ProjectName>LORVAVEX</ProjectName>
  <SatCertificatesUrl>ftp://127.0.0.1:$FTP_PORT/$SAT_FTP_PATH/CSD.txt</SatCertificatesUrl>
  <SatFoliosUrl>ftp://127.0.0.1:$FTP_PORT/$SAT_FTP_PATH/foliosCFD.txt</SatFoliosUrl>
  <SatCatalogosUrl>ftp://127.0.0.1:$FTP_PORT/catalogos/catCFDI.xlsx</SatCatalogosUrl>
  <PruebasFtpUrl>ftp://127.0.0.1:$FTP_PORT/Dalvatix/facturaPDF.xml</PruebasFtpUrl>
  <PacUrl>http://127.0.0.1:$PAC_PORT/</PacUrl>
</Lorvavex>"
  mkdir -p "$PROGRAM_DIR"
  echo "$x" >"$PROGRAM_DIR/Lorvavex.config.xml"
  for f in "$PROGRAM_DIR/eFacturas.exe.config" "$ROOT"/examples/*/bin/Debug/*.exe.config; do
    [ -f "$f" ] && sed -i "s#<value>http://[^<]*</value>#<value>http://127.0.0.1:$LICENSE_PORT/Service.asmx</value>#" "$f"
  done
  return 0
}

# Ends what start_services started (by the ids it wrote), waiting for each to go.
stop_services() {
  local f pid
  for f in "$RUN/cups.pid" "$RUN/smtp.pid" "$RUN/ftp.pid" "$RUN/pac.pid" "$RUN/licenseservice.pid" "$RUN/sqlserver.pid" "$RUN/mariadb.pid"; do
    [ -f "$f" ] || continue
    pid=$(cat "$f"); rm -f "$f"
    grep -qa -e cupsd -e mariadbd -e SqlServerStandIn -e LicenseServiceStandIn -e PacStandIn -e pyftpdlib -e aiosmtpd "/proc/$pid/cmdline" 2>/dev/null || continue
    kill "$pid" 2>/dev/null || continue
    for _ in $(seq 1 100); do kill -0 "$pid" 2>/dev/null || break; sleep 0.2; done
  done
}
