#!/usr/bin/env bash
# Builds ForcingAA, lays out a game folder (game/) with the game's stand-in under its four names
# (stubs/, see the README), and starts ForcingAA.exe there with the expand.exe stand-in on PATH.
# Arguments go on to ForcingAA.exe, e.g. bash start.sh -bs
set -e
cd "$(dirname "$0")"
dotnet build src/ForcingAA.vbproj -nologo -v q -o game
for name in PsuIlluminus.exe PsuIlluminusOff.exe option.exe online.exe; do
    cp stubs/game.sh "game/$name"
done
cd game
PATH="$PWD/../stubs:$PATH" MONO_IOMAP=all exec mono ForcingAA.exe "$@"
