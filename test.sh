#!/bin/bash
# Builds everything, then runs every test assembly with the xunit console runner under Mono and Xvfb.
# Ends with the line "N passed, N failed, N skipped"; exits non-zero when a test fails.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
bash build.sh
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
set +e
timeout 1800 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" */tests/bin/Debug/*.Tests.dll -parallel none -noshadow -xml results.xml
code=$?
set -e
grep -o '<assembly [^>]*' results.xml | grep -o ' \(passed\|failed\|skipped\)="[0-9]*"' | \
  awk -F'"' '/passed/{p+=$2} /failed/{f+=$2} /skipped/{s+=$2} END{printf "%d passed, %d failed, %d skipped\n", p, f, s}'
exit $code
