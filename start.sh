#!/usr/bin/env bash
# 起動: 必要ならビルドし、ORCA スタンドインを起動して、プログラムを mono で動かす
set -e
cd "$(dirname "$0")"
exe=src/bin/Debug/net48/ORCAShinryoSearch.exe
dotnet build src/ORCAShinryoSearch.vbproj -nologo -v q
bash stubs/orca/start.sh
cd "$(dirname "$exe")"
x=""
[ -n "$DISPLAY" ] || x="xvfb-run -a"
MONO_IOMAP=all LANG=ja_JP.UTF-8 exec $x mono ORCAShinryoSearch.exe
