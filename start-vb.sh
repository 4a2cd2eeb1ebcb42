#!/usr/bin/env bash
# Starts the Visual Basic program (see README): builds it, serves the info-file stand-in
# (stubs/InfoServer) on 127.0.0.1:8088, points HealthCare.ini at it and runs HealthCare.exe under Mono.
set -euo pipefail
cd "$(dirname "$0")"
need="mono-complete xvfb xauth libgdiplus fonts-ipafont-gothic sqlite3 openbox cups printer-driver-cups-pdf"
dpkg -s $need >/dev/null 2>&1 || { apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q $need; }
bash stubs/Printer/start.sh
dotnet build -nologo -v:q src/App.vbproj
out=src/bin/App/Debug/net48
(cd stubs/InfoServer && exec python3 -m http.server 8088 --bind 127.0.0.1 >/dev/null 2>&1) &
server=$!
trap 'kill $server 2>/dev/null' EXIT
grep -qs '^\[hcrInfo\]' $out/HealthCare.ini || printf '[hcrInfo]\nurl=http://127.0.0.1:8088/info/hcrInfo.dls\n' >> $out/HealthCare.ini
mkdir -p $out/Temp
root=$PWD; cd $out
# the sponsor offer's downloads (an ad service, not rebuilt) would leave this machine: a closed local port refuses them
export http_proxy=http://127.0.0.1:9 https_proxy=http://127.0.0.1:9 no_proxy=127.0.0.1,localhost
export MONO_IOMAP=all LANG=ja_JP.UTF-8 ALSA_CONFIG_PATH="$root/stubs/Sound/asound.conf"
if [ -n "${DISPLAY:-}" ]; then
    mono HealthCare.exe
else
    # A window manager (openbox, if installed) lets the forms get activated: Form_DL and Frm_Msg
    # start their work on Activated.
    xvfb-run -a -s "-screen 0 1280x1024x24" sh -c '(command -v openbox >/dev/null && openbox &) ; exec mono HealthCare.exe'
fi
