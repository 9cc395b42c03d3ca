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
