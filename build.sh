#!/bin/bash
# Builds the program, its ProScan1.dll and the stand-ins into out/ (or $OUT).
set -e
cd "$(dirname "$0")"
OUT=${OUT:-$PWD/out}
mkdir -p "$OUT"
dotnet build src/App.vbproj -c Release -o "$OUT" -nologo -v q
# MP3 encoder: Debian's LAME library beside the program under the name the program looks for.
cp -L "$(ldconfig -p | awk '/libmp3lame\.so\.0 /{print $NF; exit}')" "$OUT/lame_enc.dll"
# RadioReference SOAP service stand-in (RRService.exe + users.xml).
dotnet build stubs/RRService/RRService.vbproj -c Release -o "$OUT" -nologo -v q
# Sound device stand-in (winmm + kernel32 events): one library, loaded under both names.
gcc -shared -fPIC -O2 -o "$OUT/libwinmm.so" stubs/winmm/winmm_stub.c -lpthread -lm
cp "$OUT/libwinmm.so" "$OUT/libkernel32.so"
# user32 stand-in: only DestroyIcon, which the program calls outside a Try.
gcc -shared -fPIC -O2 -o "$OUT/libuser32.so" stubs/winmm/user32_stub.c -ldl
# Scanner stand-in (ScannerSim.exe, see README) and the pty modem-line stand-in preloaded for serial runs.
dotnet build stubs/ScannerSim/ScannerSim.vbproj -c Release -o "$OUT" -nologo -v q
gcc -shared -fPIC -O2 -o "$OUT/libptyfix.so" stubs/ptyfix/ptyfix.c -ldl
