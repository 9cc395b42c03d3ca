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
# cmd.exe stand-in (stubs/cmd): runs the batch file of SSPRMaint's V2-import sort.
case ":$PATH:" in *":$SSPR_ROOT/stubs/cmd:"*) ;; *) export PATH="$SSPR_ROOT/stubs/cmd:$PATH" ;; esac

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

# SQL Server stand-in (stubs/SqlServer): TDS on 127.0.0.1:1433 and SSRP on UDP 127.0.0.1:1434
# (instance SQLEXPRESS), every statement handed on to the MariaDB above. Built with the dotnet
# SDK into the work folder and started when nothing answers on 1433; log in .work/sqlserver.log,
# failed or ignored statements in .work/sqlserver-failed.log.
# Integrated Security: Mono's SqlClient needs a GSSAPI mechanism (gss-ntlmssp) and a user file.
sspr_apt gss-ntlmssp || return 1
export NTLM_USER_FILE="$SSPR_WORK/ntlm-user"
[ -s "$NTLM_USER_FILE" ] || echo "SSPR:sspr:sspr" >"$NTLM_USER_FILE"
# Whether a server answers on 127.0.0.1 at the port given.
sspr_port_up() { (exec 3<>/dev/tcp/127.0.0.1/"$1") 2>/dev/null; }
if ! sspr_port_up 1433; then
  dotnet build "$SSPR_ROOT/stubs/SqlServer/SqlServer.csproj" -o "$SSPR_WORK/sqlserver" \
    >"$SSPR_WORK/sqlserver-build.log" 2>&1 || { tail -20 "$SSPR_WORK/sqlserver-build.log" >&2; return 1; }
  setsid dotnet "$SSPR_WORK/sqlserver/SqlServerStandIn.dll" --socket "$SSPR_MARIADB_SOCK" \
    --log-dir "$SSPR_WORK" </dev/null >>"$SSPR_WORK/sqlserver.log" 2>&1 &
  for _ in $(seq 60); do sspr_port_up 1433 && break; sleep 0.5; done
  sspr_port_up 1433 || { tail "$SSPR_WORK/sqlserver.log" >&2; return 1; }
fi

# The programs find the database server in Mono's registry (HKLM\SOFTWARE\Jalremex AG\SSPR); an
# empty value (a test run that was killed leaves one) counts as missing.
if ! grep -qsz 'name="dbServer"\s*type="string">' "/etc/mono/registry/LocalMachine/software/jalremex ag/sspr/values.xml"; then
  csharp -e 'var k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Jalremex AG\SSPR");
    if (string.IsNullOrEmpty(k.GetValue("dbServer") as string)) k.SetValue("dbServer", @"localhost\SQLEXPRESS"); k.Close();' >/dev/null || return 1
fi

# Active Directory stand-in (stubs/AccountManagement): a small directory for the programs, one
# users file per context in SSPR_AD_DIR; this machine's, also named localhost, is made if missing.
export SSPR_AD_DIR="$SSPR_WORK/directory"
if [ ! -e "$SSPR_AD_DIR/$(hostname).users" ]; then
  mkdir -p "$SSPR_AD_DIR"
  printf '%s\t%s\t%s\t%s\t%s\t%s\n' '# name' password enabled locked-out e-mail created \
    alice Alice-Pw1 1 0 alice@localhost '2020-01-15 09:30:00' \
    bob Bob-Pw1 0 0 bob@localhost '2021-03-01 12:00:00' \
    carol Carol-Pw1 1 1 carol@localhost '2022-06-30 08:00:00' >"$SSPR_AD_DIR/$(hostname).users"
  [ "$(hostname)" = localhost ] || ln -sfn "$(hostname).users" "$SSPR_AD_DIR/localhost.users"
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

# The DB share \\<this machine>\JalremexSSPRDB$ where SSPRMaint finds its database file and its
# instance lock file: the folder .work/dbshare, shared as the WMI stand-in shares a folder (the
# link /<machine name>/JalremexSSPRDB$; /localhost links to /<machine name>), made when missing.
# It holds the empty database (a copy no older than the shipped one) as JalremexSSPR.mdf, the
# default catalog's file that `SSPRMaint.exe -AttachDB True` attaches.
sspr_share="/$(hostname)/JalremexSSPRDB\$"
if [ ! -d "$sspr_share" ]; then
  mkdir -p "$SSPR_WORK/dbshare" "/$(hostname)"
  ln -sfn "$SSPR_WORK/dbshare" "$sspr_share"
fi
[ -e /localhost ] || ln -sfn "/$(hostname)" /localhost
[ "$sspr_share/JalremexSSPR.mdf" -nt "$SSPR_ROOT/004_SSPRMaint/src/Database/JalremexSSPREmptyDB.mdf" ] ||
  cp "$SSPR_ROOT/004_SSPRMaint/src/Database/JalremexSSPREmptyDB.mdf" "$sspr_share/JalremexSSPR.mdf"

# SMTP server: Debian's aiosmtpd on 127.0.0.1:25, started when nothing answers there. Every mail
# it receives is saved as one file in the Maildir /tmp/sspr-mail (new mails in its new/), one
# place for every checkout on this machine like the MariaDB socket; .work/mail links to it. Its
# log is .work/smtp.log of the checkout that started it. Debian's own python3 is used (a python3
# earlier on PATH may lack aiosmtpd).
sspr_apt python3-aiosmtpd || return 1
export SSPR_MAILDIR=/tmp/sspr-mail
ln -sfn "$SSPR_MAILDIR" "$SSPR_WORK/mail"
if ! sspr_port_up 25; then
  setsid /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox "$SSPR_MAILDIR" \
    </dev/null >>"$SSPR_WORK/smtp.log" 2>&1 &
  for _ in $(seq 40); do sspr_port_up 25 && break; sleep 0.25; done
  sspr_port_up 25 || { tail "$SSPR_WORK/smtp.log" >&2; return 1; }
fi
