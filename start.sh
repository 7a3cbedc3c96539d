#!/usr/bin/env bash
# Starts ZipExtensionSelect under Mono from the current folder, where ZipExtensionSelect.xml is
# read and written. Builds the program first when it has not been built.
set -e
out="$(cd "$(dirname "$0")" && pwd)/src/bin/Release/net48"
if [ ! -f "$out/ZipExtensionSelect.exe" ]; then
  dotnet build "$(dirname "$0")/src/ZipExtensionSelect.vbproj" -c Release -nologo -v q >&2
fi
# The program counts running copies by process name, so it runs as a copy of mono named after it.
[ -x "$out/ZipExtensionSelect" ] || cp "$(command -v mono)" "$out/ZipExtensionSelect"
export MONO_IOMAP=all
exec "$out/ZipExtensionSelect" "$out/ZipExtensionSelect.exe" "$@"
