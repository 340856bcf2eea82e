#!/usr/bin/env bash
# Builds KioskControl with its stand-ins and tests, then, in the working folder run/, either
# runs the tests (./kiosk.sh test) or starts the kiosk (./kiosk.sh start). The folder gets
# what the kiosk needs from stubs/: an Xvfb display unless DISPLAY is set, the coin meter's pty
# pair (the kiosk opens COM1, the meter's end is METER) and the program stand-in under each
# name by which Mono's Shell looks up the Windows programs. The start also runs the SQL Server
# stand-in on 127.0.0.1,5252 with its data in run/stats.db, and a copy of the kiosk in run/kiosk
# whose config points there; the tests start their own.
set -euo pipefail
top=$(cd "$(dirname "$0")" && pwd)
dotnet build -nologo -v:q -clp:ErrorsOnly "$top/tests/KioskControl.Tests.vbproj"
export LANG=en_GB.UTF-8 MONO_IOMAP=all
export KIOSK_RUN=$top/run
mkdir -p "$KIOSK_RUN" && cd "$KIOSK_RUN"
pids=()
trap 'kill "${pids[@]}" 2>/dev/null || true' EXIT
if [ -z "${DISPLAY:-}" ]; then
  display=:$((RANDOM % 400 + 100))
  Xvfb "$display" -screen 0 1280x1024x24 >/dev/null 2>&1 & pids+=($!)
  export DISPLAY=$display
fi
socat pty,raw,echo=0,link=COM1 pty,raw,echo=0,link=METER & pids+=($!)
# Mono's Shell checks the literal name, then runs it with its backslashes read as folders.
for program in 'C:\Program' 'C:\boot.exe' 'C:\WINDOWS\explorer.exe' 'C:\WINDOWS\system32\wiaacmgr.exe'; do
  ln -sf "$top/stubs/program-standin.sh" "$program"
  mkdir -p "$(dirname "${program//\\//}")"
  ln -sf "$top/stubs/program-standin.sh" "${program//\\//}"
done
while [ ! -e METER ]; do sleep 0.1; done
case "${1:-}" in
  test) mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe \
          "$top/tests/bin/Debug/net48/KioskControl.Tests.exe" -noshadow ;;
  start)
    mono "$top/stubs/SqlStandIn/bin/Debug/net48/SqlStandIn.exe" stats.db 5252 "$top/src/schema.sql" & pids+=($!)
    until (echo > /dev/tcp/127.0.0.1/5252) 2>/dev/null; do sleep 0.2; done
    rm -rf kiosk && cp -r "$top/src/bin/Debug/net48" kiosk
    sed -i 's/Data Source=stats.example,5252/Data Source=127.0.0.1,5252/' kiosk/KioskControl.exe.config
    mono kiosk/KioskControl.exe ;;
  *) echo "usage: $0 test|start" >&2; exit 2 ;;
esac
