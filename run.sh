#!/usr/bin/env bash
# Installs what the program needs, brings up the printer stand-in, then builds and tests or starts it.
#   bash run.sh test    install, build, run the tests under Xvfb
#   bash run.sh start   install, build, start the program (under xvfb-run where there is no display)
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1

install() {
    local missing=""
    for p in mono-complete xvfb cups printer-driver-cups-pdf fonts-ipafont-gothic gcc poppler-utils; do
        dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"
    done
    if [ -n "$missing" ]; then
        apt-get update -qq
        DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
    fi
}

# The printer is a device: its stand-in is CUPS with a cups-pdf queue named PDF (prints land in ~/PDF).
printer() {
    pgrep -x cupsd >/dev/null || cupsd
    for _ in $(seq 20); do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
    lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
    lpadmin -d PDF
}

install
printer
case "${1:-}" in
    test)
        dotnet build tests -v q -nologo
        # The program keeps its settings and files under HOME: the tests get a new one.
        out=$(mktemp); status=0
        HOME=$(mktemp -d) timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests --no-build -v q -nologo | tee "$out" || status=$?
        sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\),.*/\2 passed, \1 failed/p' "$out"
        exit $status ;;
    start)
        dotnet build src -v q -nologo
        cd src/bin/Debug/net48
        if [ -n "${DISPLAY:-}" ]; then mono MENUMASTERforSWIM.exe; else xvfb-run -a -s "-screen 0 1280x1024x24" mono MENUMASTERforSWIM.exe; fi ;;
    *) echo "usage: bash run.sh test|start" >&2; exit 2 ;;
esac
