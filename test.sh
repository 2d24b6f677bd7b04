#!/bin/bash
# Builds everything, then runs every test assembly with the xunit console runner under Mono and Xvfb.
# The runner is copied beside each test assembly, so the program's Application.StartupPath is the
# test folder, which holds the program's data. Ends with the line "N passed, N failed, N skipped";
# exits non-zero when a test fails.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
bash build.sh
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net472"
rm -f results-*.xml
code=0
for dll in */tests/bin/Debug/*.Tests.dll; do
  dir=$(dirname "$dll")
  cp "$runner"/xunit* "$dir"/
  name=$(basename "$dll" .dll)
  # An assembly with settings of its own runs in an AppDomain with them; the others run without one
  # (unloading a domain under Mono can hang on timer threads that forms left running).
  domain=-noappdomain
  [ -f "$dll.config" ] && domain=
  timeout 600 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$dir/xunit.console.exe" "$dll" -parallel none -noshadow $domain -xml "results-$name.xml" || code=1
done
cat results-*.xml | grep -o '<assembly [^>]*' | grep -o ' \(passed\|failed\|skipped\)="[0-9]*"' | \
  awk -F'"' '/passed/{p+=$2} /failed/{f+=$2} /skipped/{s+=$2} END{printf "%d passed, %d failed, %d skipped\n", p, f, s}'
exit $code
