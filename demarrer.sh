#!/usr/bin/env bash
# Builds the program and the stand-in server, starts the server, runs the program and stops the
# server when the window closes.
set -e
cd "$(dirname "$0")"
dotnet build stubs/ServeurRemplacement.vbproj -nologo -v q
dotnet build src/Collec.vbproj -nologo -v q
mono stubs/bin/Debug/net48/ServeurRemplacement.exe &
SERVEUR=$!
trap 'kill $SERVEUR' EXIT
cd src/bin/Debug/net48
mono Collec.exe
