#!/bin/bash
# Builds the stand-ins for user32.dll and sa.exe and puts them where Mono looks for them.
set -e
cd "$(dirname "$0")"
gcc -shared -fPIC -o /usr/local/lib/libuser32.so user32.c -lX11 -lXRes
ldconfig
dotnet build sa.vbproj -o "/Program Files (x86)/Spell Check Anywhere"
mkdir -p '../C:\Program Files (x86)\Spell Check Anywhere'
