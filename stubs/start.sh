#!/usr/bin/env bash
# Starts one of the three programs here with the stand-ins it needs.
# Usage: bash stubs/start.sh fennedex | updater | fennedex-updater
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
case "${1:-fennedex}" in
  fennedex)
    dir=$root/003_Fennedex/src/bin/Debug; exe=Fennedex.exe
    source "$root/stubs/services.sh"; start_services "$root/.run/app" 1433
    [ -f "$dir/Config.ini" ] || cp "$root/stubs/Config.ini" "$dir/" ;;
  updater) dir=$root/001_Updater/src/bin/Debug; exe=Updater.exe ;;
  fennedex-updater) dir=$root/002_FennedexUpdater/src/bin/Debug; exe=Fennedex_Updater.exe ;;
  *) echo "usage: $0 fennedex|updater|fennedex-updater"; exit 2 ;;
esac
export PATH=$root/stubs/bin:$PATH MONO_IOMAP=all LANG=fr_FR.UTF-8
cd "$dir"
if [ -n "${DISPLAY:-}" ]; then mono "$exe"; else xvfb-run -a -s "-screen 0 1920x1080x24" mono "$exe"; fi
