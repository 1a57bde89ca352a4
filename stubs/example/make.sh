#!/usr/bin/env bash
# Makes the example's archives in $1 with Debian's 7z: the PSM archives of the two ACME parts
# (BOX-100 under the new names, PLATE-200 under the original ones, as clsVars.GetFilenames names
# them) and the password-protected materials archive Metals.prm.
set -eu
here="$(cd "$(dirname "$0")" && pwd)"
out="$1"
rm -rf "$out" && mkdir -p "$out/Symbols"
pack() { (cd "$2" && 7z a -bd -y $4 "$out/$1" $3 >/dev/null); }
pack Symbols/BACME2.PSM "$here/symbols" BOX100_2D.dxf ""
pack Symbols/BACME3.PSM "$here/symbols" BOX100_3D.dxf ""
pack Symbols/PAMSMT2.PSM "$here/symbols" PLT200_2D.dxf ""
pack Symbols/PAMSMT3.PSM "$here/symbols" PLT200_3D.dxf ""
pack Metals.prm "$here/materials" "*.jpg" -pARCHIVE_PASSWORD
