#!/usr/bin/env bash
# Builds everything and runs the tests under Mono and Xvfb, with the registry, HOME and the
# stand-ins' log in a temporary folder; prints "N passed, N failed" from xunit's summary.
set -eo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/SettingsSecurity.Tests/SettingsSecurity.Tests.vbproj -nologo -v q
runner="$(ls -d "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48)/xunit.console.exe"
tmp=$(mktemp -d)
export MONO_REGISTRY_PATH="$tmp/registry" HOME="$tmp/home" SETTINGS_SECURITY_LOG="$tmp/stubs.log" MONO_IOMAP=all
mkdir -p "$HOME/Desktop"
bash stubs/install.sh
export PATH="${STUB_PREFIX:-/opt/settings-security}/bin:$PATH"
set +e
xvfb-run -a mono --debug "$runner" tests/SettingsSecurity.Tests/bin/Debug/SettingsSecurity.Tests.exe -parallel none -noappdomain 2>&1 | tee "$tmp/out.txt"
rc=${PIPESTATUS[0]}
set -e
sum=$(grep -E "Total: [0-9]+" "$tmp/out.txt" | tail -1)
n() { sed -E "s/.*$1: ([0-9]+).*/\1/" <<<"$sum"; }
[ -n "$sum" ] && echo "$(( $(n Total) - $(n Failed) - $(n Errors) - $(n Skipped) )) passed, $(( $(n Failed) + $(n Errors) )) failed"
rm -rf "$tmp"
exit $rc
