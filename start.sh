#!/usr/bin/env bash
# Starts the program: builds it, starts the database stand-in and runs H0322MH.exe under Mono.
set -eu
cd "$(dirname "$0")"
. stubs/locale.sh
# Japanese fonts for the Windows font names the forms use (stubs/fonts.conf)
if ! dpkg -s fonts-ipafont-gothic >/dev/null 2>&1; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq fonts-ipafont-gothic >/dev/null
fi
export FONTCONFIG_FILE=$PWD/stubs/fonts.conf
bash stubs/db/start.sh
dotnet build src/H0322MH.vbproj -nologo -v q
cd src/bin/Debug && MONO_IOMAP=all exec mono H0322MH.exe
