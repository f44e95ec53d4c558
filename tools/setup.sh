#!/usr/bin/env bash
# Sourced by tools/start.sh and tools/test.sh: installs what the station needs on this machine
# (Debian packages), starts MariaDB with the schema and builds the serial pty helper.
set -euo pipefail
root=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)

need=()
for pkg in mono-devel xvfb xauth openbox mariadb-server mariadb-client socat gcc libc6-dev fonts-nanum xdg-utils; do
  dpkg -s "$pkg" >/dev/null 2>&1 || need+=("$pkg")
done
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi

if ! mysqladmin ping >/dev/null 2>&1; then
  service mariadb start >/dev/null 2>&1 || (mysqld_safe >/dev/null 2>&1 &)
  for _ in $(seq 1 30); do mysqladmin ping >/dev/null 2>&1 && break; sleep 1; done
fi
mysql -uroot < "$root/src/Database/IDEALPR.sql"

mkdir -p "$root/build"
gcc -shared -fPIC -O2 -o "$root/build/ptyserial.so" "$root/stubs/Peers/ptyserial.c" -ldl

# Starts the socat pty pairs that stand in for the COM1 / COM2 boards in folder $1.
serial_pairs() {
  local n
  for n in 1 2; do
    rm -f "$1/COM$n" "$1/COM$n.peer"
    socat "pty,link=$1/COM$n,raw,echo=0" "pty,link=$1/COM$n.peer,raw,echo=0" &
  done
  for _ in $(seq 1 50); do [ -e "$1/COM2.peer" ] && [ -e "$1/COM1.peer" ] && break; sleep 0.1; done
}
