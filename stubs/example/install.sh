#!/usr/bin/env bash
# Installs the README's example data where Part Preview reads it under Mono (run as root, after
# build.sh has made the archives in bin/example): the pointer file, the symbols folder with the
# PSM archives of two ACME parts, ACME's cross reference, the Metals materials library and the
# images folder of the batch export.
set -eu
here="$(cd "$(dirname "$0")" && pwd)"
made="$here/../../bin/example"
data=/usr/share/LanleVel
library=/LanleVel/ProjectRender/Manufacturer_Libraries/Metals
mkdir -p "$data/Example/Symbols" "$data/Example/MfgSupport" "$data/ProjectSpec4/images" "$library"
cp "$made"/Symbols/*.PSM "$data/Example/Symbols/"
cp "$here/ACME.XRF" "$data/Example/MfgSupport/"
printf '[SyladsSymbols]\r\nPath=%s\r\n[MfgSupportFiles]\r\nPath=%s\r\n' "$data/Example/Symbols" "$data/Example/MfgSupport" > "$data/PSSymbolsPointer.ini"
cp "$here/materials/Metals.csv" "$made/Metals.prm" "$library/"
echo "Example data installed: $data/PSSymbolsPointer.ini, $library"
