#!/bin/bash
# Builds the native stand-ins, the stand-in projects, the plug-in, the host and the tests.
# "bash build.sh test" also runs the tests under Mono and prints "N passed, N failed".
set -e
cd "$(dirname "$0")"
make -s -C stubs/native
dotnet build KT3DH2O.sln -nologo -v:q -clp:ErrorsOnly
[ "$1" = test ] || exit 0
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
mkdir -p ~/Desktop  # Mono's file dialog opens there
cd tests/bin/Debug
rm -f results*.xml
# each test class runs in a Mono process of its own; one that ends without results (libgdiplus
# may crash in a finalizer, and Mono may stumble while unloading after the last test) runs once more
classes=$(sed -n 's/^Public Class \(.*Tests\)\r\?$/\1/p' ../../*.vb)
for c in $classes; do
  for try in 1 2; do
    MONO_IOMAP=all timeout -k 10 900 xvfb-run -a mono "$runner" KT3DH2O.Tests.dll -class "KT3D_H2O.Tests.$c" \
      -parallel none -noshadow -noappdomain -xml "results.$c.xml" || true
    [ -s "results.$c.xml" ] && break
  done
done
CLASSES="$classes" python3 - <<'PY'
import os, sys, xml.etree.ElementTree as E
passed = failed = 0
for c in os.environ["CLASSES"].split():
    if not os.path.exists(f"results.{c}.xml"):
        print(f"{c}: no results")
        failed += 1
        continue
    a = E.parse(f"results.{c}.xml").getroot().find("assembly")
    passed += int(a.get("passed"))
    failed += int(a.get("failed")) + int(a.get("errors")) + (int(a.get("total")) == 0)
print(f"{passed} passed, {failed} failed")
sys.exit(1 if failed or passed == 0 else 0)
PY
