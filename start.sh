#!/usr/bin/env bash
# Starts BackupIx as a user here would: the server stand-in (account given below, its state kept in
# $HOME/.backupix/server.state), the installer stand-in once, then the program under Mono (in Xvfb where there is no display).
set -u
cd "$(dirname "$0")"
dotnet build BackupIx.sln -v q -nologo || exit 1
export MONO_IOMAP=all
account=${BACKUPIX_ACCOUNT:-demo:demo}
mkdir -p "$HOME/.backupix"
mono stubs/BackupServer/bin/Debug/net48/BackupServer.exe 8089 --state="$HOME/.backupix/server.state" "$account" > /tmp/backupix-server.log 2>&1 &
server=$!
trap 'kill $server 2>/dev/null' EXIT
[ -e "$HOME/.backupix/installed" ] || { mono stubs/Setup/bin/Debug/net48/Setup.exe && touch "$HOME/.backupix/installed"; }
if [ -n "${DISPLAY:-}" ]; then
  mono 001_BackupIx/src/bin/Debug/net48/BackupIx.exe
else
  xvfb-run -a -s "-screen 0 1280x1024x24" mono 001_BackupIx/src/bin/Debug/net48/BackupIx.exe
fi
