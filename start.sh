#!/usr/bin/env bash
# Starts norleTro (default) or the Contact Importer as a user would: builds everything, starts the web
# service stand-in (stubs/WebService) unless it already runs, points http_proxy at it, and runs the
# program under Mono from out/, which is also the working folder for the contact files and COM ports.
#   ./start.sh [norleTro|ContactImporter] [--phone]
set -euo pipefail
cd "$(dirname "$0")"
app=${1:-norleTro}
port=${NORLETRO_PORT:-8901}
dotnet build norleTro.sln -nologo -v q
if ! (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; then
  mono stubs/WebService/bin/Debug/WebService.exe "$port" &
  trap 'kill $! 2>/dev/null' EXIT
  sleep 1
fi
export http_proxy="http://127.0.0.1:$port" MONO_IOMAP=all
cd out
cp -n ../stubs/StandIns/OutlookContacts.csv ../stubs/StandIns/AddressBook.csv . 2>/dev/null || true
if [ "${2:-}" = "--phone" ]; then
  socat pty,raw,echo=0,link=COM3 EXEC:"mono ../stubs/Phone/bin/Debug/Phone.exe ../stubs/Phone/phonebook.txt" &
  sleep 1
fi
mono "$app.exe"
