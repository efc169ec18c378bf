#!/usr/bin/env bash
# Starts the program: builds it, starts the database stand-in and runs H0322MH.exe under Mono.
set -eu
cd "$(dirname "$0")"
bash stubs/db/start.sh
dotnet build src/H0322MH.vbproj -nologo -v q
cd src/bin/Debug && LANG=ja_JP.UTF-8 MONO_IOMAP=all exec mono H0322MH.exe
