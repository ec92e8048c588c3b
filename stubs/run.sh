#!/usr/bin/env bash
# Starts a program against the stand-in transceiver, or runs all tests.
#   bash stubs/run.sh 001_IcomPC | 002_Icomsync [ADDRESS]   the program under mono, with the
#       stand-in at ADDRESS (hex, 58 if none)
#   bash stubs/run.sh test   the test suites (they need an X display: xvfb-run -a)
# It builds ptyfix.so (the modem-line stand-in, see ptyfix.c) if needed, and puts it into mono
# with LD_PRELOAD. For a program it starts socat (a pseudo-terminal pair) and the stand-in
# transceiver (Transceiver/) on one end, and prints the name of the other end to type into the
# TCVR box. What it started stops when the program closes.
set -eu
root=$(cd "$(dirname "$0")/.." && pwd)
lib=$root/stubs/ptyfix.so
[ "$lib" -nt "$root/stubs/ptyfix.c" ] || gcc -shared -fPIC -o "$lib" "$root/stubs/ptyfix.c" -ldl
case "${1:-}" in
  test) LD_PRELOAD=$lib exec dotnet test "$root/Icom.sln" ;;
  001_IcomPC) project=$root/001_IcomPC/src/IcomPC.vbproj ;;
  002_Icomsync) project=$root/002_Icomsync/src/Icomsync.csproj ;;
  *) echo "usage: $0 001_IcomPC | 002_Icomsync [ADDRESS] | test" >&2; exit 2 ;;
esac
dotnet build -v q -nologo -clp:NoSummary "$project"
dotnet build -v q -nologo -clp:NoSummary "$root/stubs/Transceiver"
tcvr=/tmp/icom-$$
trap 'kill $(jobs -p) 2>/dev/null' EXIT
socat pty,raw,echo=0,link=$tcvr pty,raw,echo=0,link=$tcvr-radio &
while [ ! -e "$tcvr-radio" ] || [ ! -e "$tcvr" ]; do sleep 0.1; done
dotnet "$root/stubs/Transceiver/bin/Debug/net10.0/Transceiver.dll" "$tcvr-radio" ${2:+"$2"} &
echo "Type $tcvr into the TCVR box and press Set COM."
LD_PRELOAD=$lib mono "$(dirname "$project")/bin/Debug/net48/$(basename "${project%.*}").exe"
