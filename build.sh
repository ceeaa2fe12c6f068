#!/bin/bash
# Builds the native stand-ins, the stand-in projects, the plug-in, the host and the tests.
# "bash build.sh test" also runs the tests under Mono and prints "N passed, N failed".
set -e
cd "$(dirname "$0")"
make -s -C stubs/native
dotnet build KT3DH2O.sln -nologo -v:q -clp:ErrorsOnly
[ "$1" = test ] || exit 0
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
cd tests/bin/Debug
set +e
MONO_IOMAP=all xvfb-run -a mono "$runner" KT3DH2O.Tests.dll -parallel none -noshadow -xml results.xml | tee run.log
rc=${PIPESTATUS[0]}
python3 - <<'PY'
import xml.etree.ElementTree as E
a = E.parse("results.xml").getroot().find("assembly")
print(f"{a.get('passed')} passed, {a.get('failed')} failed")
PY
exit $rc
