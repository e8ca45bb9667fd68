#!/usr/bin/env bash
# ./procap.sh test          installs what the machine lacks, builds everything and runs the tests
# ./procap.sh start [port]  starts the programmer stand-in as COM<port> (3) and the program
set -euo pipefail
cd "$(dirname "$0")"

installer() {
  local manque=""
  for paquet in mono-complete xvfb xauth avrdude python3; do
    dpkg -s "$paquet" >/dev/null 2>&1 || manque="$manque $paquet"
  done
  if [ -n "$manque" ]; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $manque >/dev/null
  fi
}

case "${1:-}" in
  test)
    installer
    dotnet build ProCaP.slnx
    # The tests get a user of their own: documents folder, settings and ports.
    export HOME="$(mktemp -d)" MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1
    xvfb-run -a dotnet test --no-build ProCaP/tests/ProCaP.Tests.vbproj \
      --logger "trx;LogFileName=resultats.trx" --results-directory "$PWD/TestResults"
    ;;
  start)
    installer
    dotnet build ProCaP/src/ProCaP.vbproj
    [ -d "$HOME/ProCaP II" ] || cp -r "ProCaP/ProCaP II" "$HOME/ProCaP II"
    port="${2:-3}"
    python3 stubs/programmer.py --port "$port" & programmateur=$!
    trap 'kill $programmateur 2>/dev/null' EXIT
    for i in $(seq 50); do
      [ -e "${PROCAP_PORTS:-${TMPDIR:-/tmp}/procap_ports}/COM$port" ] && break; sleep 0.1
    done
    if [ -n "${DISPLAY:-}" ]; then lanceur=(); else lanceur=(xvfb-run -a); fi
    MONO_IOMAP=all "${lanceur[@]}" mono ProCaP/src/bin/Debug/net48/ProCaP.exe
    ;;
  *)
    sed -n '2,3p' "$0"; exit 1
    ;;
esac
