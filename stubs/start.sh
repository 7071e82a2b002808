#!/bin/bash
# Start command: installs the stand-ins, then runs Settings Security under Mono (under Xvfb
# when there is no display) with the stand-in programs first on PATH. Exits with its exit code.
set -e
repo="$(cd "$(dirname "$0")/.." && pwd)"
exe="$repo/src/bin/Debug/SettingsSecurity.exe"
"$repo/stubs/install.sh"
[ -f "$exe" ] || dotnet build "$repo/src/SettingsSecurity.vbproj"
export PATH="${STUB_PREFIX:-/opt/settings-security}/bin:$PATH" MONO_IOMAP=all
if [ -z "$DISPLAY" ]; then
    exec xvfb-run -a mono "$exe" "$@"
fi
exec mono "$exe" "$@"
