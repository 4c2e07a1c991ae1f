#!/usr/bin/env bash
# Starts one program under Mono: launcher | dbconv | hqs | ship (see README.md).
set -euo pipefail
cd "$(dirname "$0")"
root=$(pwd)
[ -f 007_SPICS/src/bin/Release/SPICS.exe ] || bash build.sh >/dev/null
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  export DISPLAY=:99; sleep 1
fi
export MONO_IOMAP=all
# the printer stand-in, for print and preview (needs root the first time: apt-get, cupsd)
bash stubs/Printer/start-printer.sh >/dev/null 2>&1 || true
case "${1:-}" in
  launcher)
    # the installation media: launcher, Setup stand-in, Program\ (SPICS), DBConvSPICS, Template\, Database\
    sh stubs/Setup/make-media.sh "$root/run/media" >/dev/null
    cd run/media && exec mono Launcher_SPICS.exe ;;
  dbconv)
    sh stubs/Setup/make-media.sh "$root/run/media" >/dev/null
    inst=${2:-$root/run/install}; mkdir -p "$inst"
    cp -n 007_SPICS/db/DALTETEC/SPICSC.ini "$inst/" 2>/dev/null || true
    cd run/media && exec mono DBConvSPICS.exe "\"$inst\",\"$(pwd)\"" ;;
  hqs)
    sh 007_SPICS/db/setup-mariadb.sh >/dev/null
    cd 007_SPICS/src/bin/Release && cp "$root/007_SPICS/db/HQS/SPICSC.ini" . && exec mono SPICS.exe ;;
  ship)
    sh stubs/SampleCompany/load-sqlite.sh /var/lib/spics/DALTETEC >/dev/null
    mkdir -p run/ship && cp -r 007_SPICS/src/bin/Release/. run/ship/
    cp 007_SPICS/db/DALTETEC/SPICSC.ini run/ship/
    cd run/ship && exec mono SPICS.exe ;;
  *) echo "usage: bash run.sh launcher|dbconv|hqs|ship" >&2; exit 2 ;;
esac
