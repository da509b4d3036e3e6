#!/usr/bin/env bash
# Stand-in for the program's update server (not the real server): makes the certificate, builds and starts/stops it.
#   start.sh [start|stop|status] [FOLDER]
# Serves FOLDER (default: the sample folder dateien/ next to this script) as https://gedoku.beispielverlag.example/
# on 127.0.0.1:443: /updates/version, /updates/releasenotes, /updates/setup, see src/Updater.vb.
# $GEFBU_UPDATESERVER_DIR (default ~/.gefbu-updateserver) holds the local CA, the certificate, server.log and server.pid.
# Needs root: port 443, the /etc/hosts entry and the system certificate store.
set -euo pipefail
ACTION="${1:-start}"
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
ROOT="$(cd "${2:-$HERE/dateien}" && pwd)"
DIR="${GEFBU_UPDATESERVER_DIR:-$HOME/.gefbu-updateserver}"
HOST="gedoku.beispielverlag.example"
PORT=443
PASSWORD="GefBU-lokal-2026"
PIDFILE="$DIR/server.pid"

running() { [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; }

stop() {
  if running; then
    kill "$(cat "$PIDFILE")"
    for _ in $(seq 50); do running || break; sleep 0.1; done
    echo "update server stand-in stopped"
  fi
  rm -f "$PIDFILE"
}

certificates() {
  mkdir -p "$DIR"
  if [ ! -f "$DIR/server.pfx" ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=GefBU update server stand-in local CA $(openssl rand -hex 8)" \
      -keyout "$DIR/ca.key" -out "$DIR/ca.crt" \
      -addext "basicConstraints=critical,CA:TRUE" -addext "keyUsage=critical,keyCertSign,cRLSign" 2>/dev/null
    openssl req -newkey rsa:2048 -nodes -subj "/CN=$HOST" -keyout "$DIR/server.key" -out "$DIR/server.csr" 2>/dev/null
    printf 'subjectAltName=DNS:%s\nextendedKeyUsage=serverAuth\nkeyUsage=critical,digitalSignature,keyEncipherment\n' "$HOST" > "$DIR/server.ext"
    openssl x509 -req -in "$DIR/server.csr" -CA "$DIR/ca.crt" -CAkey "$DIR/ca.key" -CAcreateserial -days 3650 \
      -extfile "$DIR/server.ext" -out "$DIR/server.crt" 2>/dev/null
    # Mono reads only the old PKCS#12 algorithms (3DES, SHA1 MAC).
    openssl pkcs12 -export -in "$DIR/server.crt" -inkey "$DIR/server.key" -out "$DIR/server.pfx" -passout "pass:$PASSWORD" \
      -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -name "$HOST"
  fi
  # Mono's TLS (BTLS) trusts only its own store: update-ca-certificates runs cert-sync through the
  # ca-certificates-mono hook; without the hook cert-sync is called directly.
  # Mono's store names each CA by its subject hash, so every CA has a subject of its own (above) and is added
  # under a file name of its own: the CAs of other folders stay trusted.
  local hash; hash=$(openssl x509 -noout -subject_hash -in "$DIR/ca.crt")
  if [ ! -f "/usr/local/share/ca-certificates/gefbu-updateserver-ca-$hash.crt" ]; then
    cp "$DIR/ca.crt" "/usr/local/share/ca-certificates/gefbu-updateserver-ca-$hash.crt"
    update-ca-certificates >/dev/null 2>&1
  fi
  [ -f "/usr/share/.mono/new-certs/Trust/$hash.0" ] || cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
}

hosts() {
  grep -qE "^[[:space:]]*127\.0\.0\.1[[:space:]].*\b$HOST\b" /etc/hosts || echo "127.0.0.1 $HOST" >> /etc/hosts
}

start() {
  if running; then echo "update server stand-in already running (PID $(cat "$PIDFILE"))"; return 0; fi
  certificates
  hosts
  dotnet build "$HERE/UpdateServer.vbproj" -c Release -nologo -v q >"$DIR/build.log" 2>&1 || { cat "$DIR/build.log"; exit 1; }
  nohup mono "$HERE/bin/Release/net48/UpdateServerStandIn.exe" --root "$ROOT" --port "$PORT" \
    --cert "$DIR/server.pfx" --cert-password "$PASSWORD" >>"$DIR/server.log" 2>&1 &
  echo $! > "$PIDFILE"
  for _ in $(seq 150); do
    if (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null; then
      echo "update server stand-in on https://$HOST/ serving $ROOT (PID $(cat "$PIDFILE"), log $DIR/server.log)"
      return 0
    fi
    running || break
    sleep 0.2
  done
  echo "update server stand-in did not start; see $DIR/server.log" >&2
  tail -n 20 "$DIR/server.log" >&2 || true
  exit 1
}

case "$ACTION" in
  start) start ;;
  stop) stop ;;
  status) if running; then echo "running (PID $(cat "$PIDFILE"))"; else echo "stopped"; exit 1; fi ;;
  *) echo "usage: $0 [start|stop|status] [FOLDER]" >&2; exit 2 ;;
esac
