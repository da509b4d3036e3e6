#!/usr/bin/env bash
# Stand-in for the AI service (not the real service): builds and starts/stops the stand-in.
#   start.sh [start|stop|status] [FOLDER]
# FOLDER (or $GEFBU_KISERVER_DIR, default ~/.gefbu-kiserver) holds server.log and server.pid.
# Serves KiApiUrl http://localhost:${GEFBU_KI_PORT:-8580}. Reads the catalogue from the SQL Server stand-in's SQLite
# file $GEFBU_KI_DATA (default: the program's database gefbu_allevan.sqlite in that stand-in's data folder
# $GEFBU_SQLSERVER_DATA or ~/.local/share/GefBUALLEVAN).
set -euo pipefail
ACTION="${1:-start}"
DIR="${2:-${GEFBU_KISERVER_DIR:-$HOME/.gefbu-kiserver}}"
DATA="${GEFBU_KI_DATA:-${GEFBU_SQLSERVER_DATA:-$HOME/.local/share/GefBUALLEVAN}/gefbu_allevan.sqlite}"
PORT="${GEFBU_KI_PORT:-8580}"
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
PIDFILE="$DIR/server.pid"

running() { [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; }

stop() {
  if running; then
    kill "$(cat "$PIDFILE")"
    for _ in $(seq 50); do running || break; sleep 0.1; done
    echo "AI service stand-in stopped"
  fi
  rm -f "$PIDFILE"
}

start() {
  if running; then echo "AI service stand-in already running (PID $(cat "$PIDFILE"))"; return 0; fi
  mkdir -p "$DIR"
  dotnet build "$HERE/KiServer.vbproj" -c Release -nologo -v q >"$DIR/build.log" 2>&1 || { cat "$DIR/build.log"; exit 1; }
  nohup mono "$HERE/bin/Release/net48/KiServerStandIn.exe" --port "$PORT" --data "$DATA" >>"$DIR/server.log" 2>&1 &
  echo $! > "$PIDFILE"
  for _ in $(seq 150); do
    if curl -s -o /dev/null -X POST "http://localhost:$PORT/token"; then
      echo "AI service stand-in on http://localhost:$PORT (PID $(cat "$PIDFILE"), log $DIR/server.log)"
      return 0
    fi
    running || break
    sleep 0.2
  done
  echo "AI service stand-in did not start; see $DIR/server.log" >&2
  tail -n 20 "$DIR/server.log" >&2 || true
  exit 1
}

case "$ACTION" in
  start) start ;;
  stop) stop ;;
  status) if running; then echo "running (PID $(cat "$PIDFILE"))"; else echo "stopped"; exit 1; fi ;;
  *) echo "usage: $0 [start|stop|status] [FOLDER]" >&2; exit 2 ;;
esac
