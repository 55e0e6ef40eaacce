#!/bin/bash
# Builds the three parts (through the examples and tests that reference them), then runs every
# test on a virtual display with a window manager (Windows Forms needs one to activate a form and
# route keys).
set -eo pipefail
cd "$(dirname "$0")"
for project in */example/*.vbproj */tests/*.vbproj; do
    dotnet build "$project" -nologo -v q "-clp:ErrorsOnly;NoSummary"
done
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
xvfb-run -a sh -c "matchbox-window-manager -use_titlebar no 2>/dev/null & sleep 1
    mono '$runner' */tests/bin/Debug/net48/*.Tests.dll -parallel none" 2>&1 | grep -v "Gtk-WARNING\|fallback 'C' locale" | tee test-output.log
awk '/Total: /{gsub(",",""); t+=$3; e+=$5; f+=$7; s+=$9} END {print "Tests: " t-e-f-s " passed, " e+f " failed, " s " skipped"}' test-output.log
