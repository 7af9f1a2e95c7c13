#!/bin/sh
# Stand-in for the game's own executables (PsuIlluminus.exe, PsuIlluminusOff.exe, option.exe,
# online.exe and their copies bioshock.exe and UT3.exe): the game itself is not rebuilt. Copied
# into the game folder under those names, it appends the name it was started under and its
# arguments as one line to stub.log in its own folder.
dir=$(dirname "$0")
echo "$(basename "$0") $*" >> "$dir/stub.log"
