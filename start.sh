#!/usr/bin/env bash
# Builds the program if needed and starts it under Mono.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/Office365Manager.vbproj
mkdir -p "$HOME/.local/share/temp"
cd src/bin/Debug/net48
MONO_IOMAP=all exec mono Office365Manager.exe "$@"
