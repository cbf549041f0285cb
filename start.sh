#!/usr/bin/env bash
# Builds if needed, lays out a game folder in game/ (the script in scripts/, the stand-ins, the images and the
# route folders the script reads) and runs the host example there from a copy of the mono binary, so that the
# script finds that folder as the game's. Typed lines are read from standard input.
set -e
cd "$(dirname "$0")"
log=$(dotnet build src -nologo -v q) || { echo "$log" >&2; exit 1; }
out=src/bin/Debug/net48
images=game/scripts/LosSantosBusService2/Images
routes=game/scripts/LosSantosBusService2/Routes
mkdir -p "$images" "$routes/Metro Local" "$routes/Metro Rapid" "$routes/Metro Express" game/scripts/Coach2/Routes
cp "$out/BSRouteCreator.dll" game/scripts/
cp "$out/GameStandIns.exe" game/
cp src/Images/*.png "$images/"
cp "$(readlink -f "$(command -v mono)")" game/mono
cd game
MONO_IOMAP=all exec ./mono GameStandIns.exe
