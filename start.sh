#!/usr/bin/env bash
# Starts the program: builds it, starts the database stand-in and runs H0322MH.exe under Mono.
set -eu
cd "$(dirname "$0")"
. stubs/locale.sh
bash stubs/db/start.sh
dotnet build src/H0322MH.vbproj -nologo -v q
cd src/bin/Debug && MONO_IOMAP=all exec mono H0322MH.exe
