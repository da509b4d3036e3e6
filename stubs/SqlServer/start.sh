#!/usr/bin/env bash
# Stand-in for SQL Server (not the real server): makes the certificates, builds and starts/stops the stand-in.
#   start.sh [start|stop|status] [FOLDER]
# FOLDER (or $GEFBU_SQLSERVER_DIR, default ~/.gefbu-sqlserver) holds the local CA, the "localhost" certificate,
# server.log and server.pid. $GEFBU_SQLSERVER_DATA is the data folder (one SQLite file per database), by default
# the program's data folder ~/.local/share/GefBUALLEVAN, where LocalDB keeps its files: backups hold them.
# GEFBU_SQLSERVER_DATABASES (default GefBU_ALLEVAN) names the empty databases made on start when missing.
# The stand-in listens on 127.0.0.1:${GEFBU_SQLSERVER_PORT:-1433} with SQL login gefbu / GefBU-lokal-2026.
set -euo pipefail
ACTION="${1:-start}"
DIR="${2:-${GEFBU_SQLSERVER_DIR:-$HOME/.gefbu-sqlserver}}"
DATA="${GEFBU_SQLSERVER_DATA:-$HOME/.local/share/GefBUALLEVAN}"
PORT="${GEFBU_SQLSERVER_PORT:-1433}"
USER_NAME="gefbu"
PASSWORD="GefBU-lokal-2026"
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
PIDFILE="$DIR/server.pid"

running() { [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; }

stop() {
  if running; then
    kill "$(cat "$PIDFILE")"
    for _ in $(seq 50); do running || break; sleep 0.1; done
    echo "SQL Server stand-in stopped"
  fi
  rm -f "$PIDFILE"
}

certificates() {
  mkdir -p "$DIR"
  if [ ! -f "$DIR/server.pfx" ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=GefBU SQL Server stand-in local CA $(openssl rand -hex 8)" \
      -keyout "$DIR/ca.key" -out "$DIR/ca.crt" \
      -addext "basicConstraints=critical,CA:TRUE" -addext "keyUsage=critical,keyCertSign,cRLSign" 2>/dev/null
    openssl req -newkey rsa:2048 -nodes -subj "/CN=localhost" -keyout "$DIR/server.key" -out "$DIR/server.csr" 2>/dev/null
    printf 'subjectAltName=DNS:localhost\nextendedKeyUsage=serverAuth\nkeyUsage=critical,digitalSignature,keyEncipherment\n' > "$DIR/server.ext"
    openssl x509 -req -in "$DIR/server.csr" -CA "$DIR/ca.crt" -CAkey "$DIR/ca.key" -CAcreateserial -days 3650 \
      -extfile "$DIR/server.ext" -out "$DIR/server.crt" 2>/dev/null
    # Mono reads only the old PKCS#12 algorithms (3DES, SHA1 MAC).
    openssl pkcs12 -export -in "$DIR/server.crt" -inkey "$DIR/server.key" -out "$DIR/server.pfx" -passout "pass:$PASSWORD" \
      -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -name localhost
  fi
  # Mono's TLS (BTLS) trusts only its own store: update-ca-certificates runs cert-sync through the
  # ca-certificates-mono hook; without the hook (or without root) cert-sync is called directly.
  # Mono's store names each CA by its subject hash, so every CA has a subject of its own (above) and is added
  # under a file name of its own: the CAs of other folders stay trusted.
  local hash; hash=$(openssl x509 -noout -subject_hash -in "$DIR/ca.crt")
  if [ "$(id -u)" = 0 ]; then
    if [ ! -f "/usr/local/share/ca-certificates/gefbu-sqlserver-ca-$hash.crt" ]; then
      cp "$DIR/ca.crt" "/usr/local/share/ca-certificates/gefbu-sqlserver-ca-$hash.crt"
      update-ca-certificates >/dev/null 2>&1
    fi
    [ -f "/usr/share/.mono/new-certs/Trust/$hash.0" ] || cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
  else
    cert-sync --quiet --user "$DIR/ca.crt"
  fi
}

start() {
  mkdir -p "$DIR" "$DATA"
  # The empty databases a DBA would have created on the server (default: the program's database).
  for db in ${GEFBU_SQLSERVER_DATABASES-GefBU_ALLEVAN}; do
    f="$DATA/$(tr '[:upper:]' '[:lower:]' <<<"$db").sqlite"
    [ -f "$f" ] || : > "$f"
  done
  if running; then echo "SQL Server stand-in already running (PID $(cat "$PIDFILE"))"; return 0; fi
  certificates
  dotnet build "$HERE/SqlServer.vbproj" -c Release -nologo -v q >"$DIR/build.log" 2>&1 || { cat "$DIR/build.log"; exit 1; }
  nohup mono "$HERE/bin/Release/net48/SqlServerStandIn.exe" --port "$PORT" --user "$USER_NAME" --password "$PASSWORD" \
    --data "$DATA" --cert "$DIR/server.pfx" --cert-password "$PASSWORD" >>"$DIR/server.log" 2>&1 &
  echo $! > "$PIDFILE"
  for _ in $(seq 150); do
    if (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null; then
      echo "SQL Server stand-in listening on 127.0.0.1:$PORT (PID $(cat "$PIDFILE"), log $DIR/server.log)"
      return 0
    fi
    running || break
    sleep 0.2
  done
  echo "SQL Server stand-in did not start; see $DIR/server.log" >&2
  tail -n 20 "$DIR/server.log" >&2 || true
  exit 1
}

case "$ACTION" in
  start) start ;;
  stop) stop ;;
  status) if running; then echo "running (PID $(cat "$PIDFILE"))"; else echo "stopped"; exit 1; fi ;;
  *) echo "usage: $0 [start|stop|status] [FOLDER]" >&2; exit 2 ;;
esac
