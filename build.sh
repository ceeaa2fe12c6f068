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
rm -f results.xml
# the result is read from results.xml: Mono may stumble while unloading after the last test
MONO_IOMAP=all timeout 2400 xvfb-run -a mono "$runner" KT3DH2O.Tests.dll -parallel none -noshadow -noappdomain -xml results.xml || true
python3 - <<'PY'
import sys, xml.etree.ElementTree as E
a = E.parse("results.xml").getroot().find("assembly")
failed = int(a.get("failed")) + int(a.get("errors"))
print(f"{a.get('passed')} passed, {failed} failed")
sys.exit(1 if failed or int(a.get("total")) == 0 else 0)
PY
