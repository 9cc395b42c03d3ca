# The environment of the programs and the tests on Linux (source it: `. ./env.sh`).
# Installs with apt what is missing, exports the variables Mono needs, and starts the
# services the programs use when they are not running. Everything binds to 127.0.0.1.

SSPR_ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
SSPR_WORK="$SSPR_ROOT/.work"
mkdir -p "$SSPR_WORK"
export SSPR_ROOT SSPR_WORK

sspr_apt() {
  local missing=()
  for p in "$@"; do dpkg -s "$p" >/dev/null 2>&1 || missing+=("$p"); done
  if [ ${#missing[@]} -gt 0 ]; then
    echo "env.sh: installing ${missing[*]}" >&2
    apt-get update -q >/dev/null
    DEBIAN_FRONTEND=noninteractive apt-get install -y -q "${missing[@]}" >"$SSPR_WORK/apt.log" 2>&1 ||
      { tail -20 "$SSPR_WORK/apt.log" >&2; return 1; }
  fi
}

sspr_apt mono-complete xvfb xauth || return 1

# Mono: backslash paths as on Windows; a readable event log.
export MONO_IOMAP=all
export MONO_EVENTLOG_TYPE="local:$SSPR_WORK/eventlog"
mkdir -p "$SSPR_WORK/eventlog"

# MariaDB: the engine behind the SQL Server stand-in. Data directory in the work folder, run as
# root, on 127.0.0.1:3306 and the socket below; a server already answering there is used as is.
sspr_apt mariadb-server mariadb-client || return 1
export SSPR_MARIADB_SOCK=/tmp/sspr-mariadb.sock
if ! mariadb-admin --socket="$SSPR_MARIADB_SOCK" -uroot ping >/dev/null 2>&1; then
  if [ ! -d "$SSPR_WORK/mariadb/mysql" ]; then
    mariadb-install-db --user=root --datadir="$SSPR_WORK/mariadb" --lower-case-table-names=1 \
      --skip-test-db >"$SSPR_WORK/mariadb-install.log" 2>&1 || { cat "$SSPR_WORK/mariadb-install.log" >&2; return 1; }
  fi
  setsid mariadbd --user=root --datadir="$SSPR_WORK/mariadb" --socket="$SSPR_MARIADB_SOCK" \
    --bind-address=127.0.0.1 --port=3306 --lower-case-table-names=1 --skip-name-resolve \
    --pid-file="$SSPR_WORK/mariadb.pid" --log-error="$SSPR_WORK/mariadb.err" </dev/null >/dev/null 2>&1 &
  for _ in $(seq 60); do
    mariadb-admin --socket="$SSPR_MARIADB_SOCK" -uroot ping >/dev/null 2>&1 && break; sleep 0.5
  done
  mariadb-admin --socket="$SSPR_MARIADB_SOCK" -uroot ping >/dev/null || { tail "$SSPR_WORK/mariadb.err" >&2; return 1; }
fi

# The token certificate that Crypto.GetMasterKeys reads: CN=Jalremex-SSPR-Token in Mono's
# LocalMachine\My store. Self-signed and made once; only the certificate is stored, its key is
# thrown away.
sspr_apt openssl || return 1
sspr_certs="$(certmgr -list -c -m My 2>/dev/null)"
if [[ "$sspr_certs" != *"Subject Name:  CN=Jalremex-SSPR-Token"* ]]; then
  openssl req -x509 -newkey rsa:2048 -nodes -keyout /dev/null -subj "/CN=Jalremex-SSPR-Token" \
    -days 3650 -outform DER -out "$SSPR_WORK/token.cer" 2>"$SSPR_WORK/token.log" &&
    certmgr -add -c -m My "$SSPR_WORK/token.cer" >>"$SSPR_WORK/token.log" 2>&1 ||
    { cat "$SSPR_WORK/token.log" >&2; return 1; }
fi
