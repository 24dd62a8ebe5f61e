#!/usr/bin/env bash
# Starts docpdf on the stand-in scene export of stubs/export: builds it if needed, lays the export
# beside docpdf.exe (SetupFullFileName pointing at the setup file there), puts stubs/ (the stand-in
# opener) first on PATH and runs it under Mono; under xvfb-run where no display is set.
set -e
root=$(cd "$(dirname "$0")" && pwd)
out="$root/src/bin/Debug/net48"
dotnet build -v q -nologo "$root/src/docpdf.vbproj"
cp "$root/stubs/export/exportImageTemp.jpg" "$root/stubs/export/setup.xml" "$out/"
sed "s|<SetupFullFileName>.*</SetupFullFileName>|<SetupFullFileName>$out/setup.xml</SetupFullFileName>|" \
    "$root/stubs/export/xmlFromSceneTemp.xml" > "$out/xmlFromSceneTemp.xml"
cd "$out"
export PATH="$root/stubs:$PATH" MONO_IOMAP=all
if [ -z "$DISPLAY" ]; then
    exec xvfb-run -a mono docpdf.exe
fi
exec mono docpdf.exe
