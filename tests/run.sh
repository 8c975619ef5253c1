#!/usr/bin/env bash
# テスト: 足りないパッケージを入れ、ORCA スタンドインを起動し、ビルドして全テストを実行する
set -e
cd "$(dirname "$0")/.."
pkgs="mono-complete xvfb xauth fonts-ipafont-gothic postgresql-15 gcc"
if ! dpkg -s $pkgs >/dev/null 2>&1; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $pkgs >/dev/null
fi
export ORCA_PORT=${ORCA_PORT:-15432} MONO_IOMAP=all LANG=ja_JP.UTF-8 DOTNET_CLI_UI_LANGUAGE=en DOTNET_NOLOGO=1 DOTNET_CLI_TELEMETRY_OPTOUT=1
bash stubs/orca/start.sh
x=""
[ -n "$DISPLAY" ] || x="xvfb-run -a"
$x dotnet test tests/ORCAShinryoSearch.Tests.vbproj --blame-hang-timeout 60s --blame-hang-dump-type none
