#!/usr/bin/env bash
# Starts the registration tool under Mono with the stand-ins from stubs/: Perform3D.exe beside the
# tool, dscom32.exe / dscom.exe under the tool's NativeAPI\x86 and NativeAPI\x64, and
# regsvr32.exe in the working folder. The registry is Mono's file store in out/register/registry.
set -e
cd "$(dirname "$0")/.."
dotnet build 003_part/src -v q -nologo >/dev/null
dotnet build stubs/Perform3D -v q -nologo >/dev/null
dotnet build stubs/WindowsTools -v q -nologo >/dev/null
run=out/register
rm -rf "$run"
mkdir -p "$run/tool/NativeAPI/x86" "$run/tool/NativeAPI/x64" "$run/work" "$run/registry"
cp 003_part/src/bin/Debug/net48/RegisterPerform3D.exe "$run/tool/"
cp stubs/Perform3D/bin/Debug/net48/*.exe stubs/Perform3D/bin/Debug/net48/*.dll "$run/tool/" 2>/dev/null || true
tool=stubs/WindowsTools/bin/Debug/net48/WindowsTool.exe
cp $tool "$run/tool/NativeAPI/x86/dscom32.exe"
cp $tool "$run/tool/NativeAPI/x64/dscom.exe"
cp $tool "$run/work/regsvr32.exe"
cd "$run/work"
MONO_IOMAP=all MONO_REGISTRY_PATH="$PWD/../registry" mono ../tool/RegisterPerform3D.exe
echo
echo "Keys written (Mono registry store):"
cd ../registry
find . -name values.xml | sort | while read -r f; do
  echo "$(dirname "${f#./}"): $(grep -o '>[^<]*<' "$f" | tr -d '<>')"
done
