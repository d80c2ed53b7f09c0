#!/usr/bin/env bash
# bash build.sh test : install what is missing, build, run every test under Xvfb
# bash build.sh run  : build, make the demo database if missing, start the program
set -euo pipefail
cd "$(dirname "$0")"
mode="${1:-test}"

need=()
for p in mono-complete xvfb sqlite3 fonts-ipafont-gothic xauth; do
  dpkg -s "$p" >/dev/null 2>&1 || need+=("$p")
done
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi

export MONO_IOMAP=all
export DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1

case "$mode" in
  test)
    dotnet build tests/SK5121.Tests/SK5121.Tests.vbproj -nologo -v q -c Debug
    out=tests/SK5121.Tests/bin/Debug/net48
    runner="$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: *//')/xunit.runner.console/2.9.3/tools/net48"
    cp "$runner"/xunit.* "$out"/
    cd "$out"
    timeout 1800 xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe SK5121.Tests.exe -parallel none -noshadow "${@:2}"
    ;;
  run)
    dotnet build src/SK5121.vbproj -nologo -v q -c Debug
    out=src/bin/Debug/net48
    if [ ! -f "$out/SK5121.db" ]; then
      sqlite3 "$out/SK5121.db" < src/DB/SK5121.sql
      sqlite3 "$out/SK5121.db" < stubs/demo.sql
    fi
    cd "$out"
    if [ -n "${DISPLAY:-}" ]; then mono SK5121.exe; else xvfb-run -a -s "-screen 0 1280x1024x24" mono SK5121.exe; fi
    ;;
  *) echo "usage: bash build.sh test|run" >&2; exit 2 ;;
esac
