#!/usr/bin/env bash
# Starts Belvodex under Mono: builds it when needed, puts the Windows host stand-in (stubs/host) on PATH,
# seeds the registry keys the program opens without creating, and runs Belvodex.exe.
set -e
root="$(cd "$(dirname "$0")" && pwd)"
exe="$root/Belvodex/bin/Debug/net48/Belvodex.exe"
[ -e "$exe" ] || dotnet build "$root/Belvodex/Belvodex.vbproj" -v q -nologo
export MONO_IOMAP=all
export PATH="$root/stubs/host:$PATH"
reg="$HOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion"
mkdir -p "$reg/internet settings/zones/3" "$reg/run"
cd "$(dirname "$exe")"
exec mono Belvodex.exe "$@"
