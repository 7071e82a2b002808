#!/bin/bash
# Installs the Windows stand-ins where Mono looks for them (run as root; safe to run again):
#   - the Windows folder is "" under Mono, so with MONO_IOMAP=all "\SystemResources\...",
#     "\ImmersiveControlPanel\...", "\control.exe" and "\explorer.exe" resolve from "/";
#   - the programs the form opens go to ${STUB_PREFIX:-/opt/settings-security}/bin, which
#     start.sh puts first on PATH, with a link "ms-settings:<page>" for every page URI;
#   - the Control Panel registry seed is copied into ${MONO_REGISTRY_PATH:-/etc/mono/registry}
#     when that registry has no Control Panel items yet.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
win="$here/windows"
bin="${STUB_PREFIX:-/opt/settings-security}/bin"

mkdir -p /SystemResources/Windows.UI.SettingsAppThreshold /ImmersiveControlPanel "$bin"
cp -f "$win"/SystemResources/Windows.UI.SettingsAppThreshold/*.pri /SystemResources/Windows.UI.SettingsAppThreshold/

# Settings.Data: a header, then per line of Settings.txt a record tag and the line as UTF-16LE
# followed by a NUL char.
{
    printf 'SDAT\x01\x00\x00\x00'
    grep -v -e '^#' -e '^$' "$win/ImmersiveControlPanel/Settings.txt" | while IFS= read -r line; do
        printf '\x1f\x00'
        printf '%s' "$line" | iconv -f UTF-8 -t UTF-16LE
        printf '\x00\x00'
    done
} > /ImmersiveControlPanel/Settings.Data

cp -f "$here/bin/control.exe" "$here/bin/explorer.exe" /
cp -f "$here"/bin/* "$bin/"
rm -f "$bin"/ms-settings:?*
grep '^ms-settings:.' "$win/ImmersiveControlPanel/Settings.txt" | while IFS= read -r uri; do
    ln -sfn "ms-settings:" "$bin/$uri"
done

# The seed goes in once, on a registry without Control Panel items, so a deleted item stays deleted.
reg="${MONO_REGISTRY_PATH:-/etc/mono/registry}"
[ -d "$reg/LocalMachine/software/microsoft/windows/currentversion/explorer/controlpanel" ] || { mkdir -p "$reg"; cp -r "$win/registry/." "$reg/"; }
