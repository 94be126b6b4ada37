#!/bin/bash
# The test command: installs what a clean machine lacks, builds the solution and runs every
# test project under Mono (under one Xvfb where no display is set). Last line: "N passed, N failed".
set -e
cd "$(dirname "$0")/.."
need=""
for p in mono:mono-complete xvfb-run:xvfb xauth:xauth pdftotext:poppler-utils fc-list:fontconfig; do
  command -v "${p%%:*}" >/dev/null || need="$need ${p#*:}"
done
[ -e /usr/share/fonts/truetype/dejavu/DejaVuSans.ttf ] || need="$need fonts-dejavu-core"
[ -e /usr/share/i18n/locales/de_DE ] || need="$need locales"
[ -e /usr/lib/x86_64-linux-gnu/libsqlite3.so.0 ] || [ -e /usr/lib/aarch64-linux-gnu/libsqlite3.so.0 ] || need="$need libsqlite3-0"
if [ -n "$need" ]; then
  apt-get update -qq && apt-get install -y -qq $need >/dev/null
fi
locale -a | grep -qx de_DE.utf8 || localedef -i de_DE -f UTF-8 de_DE.UTF-8
# One display for the whole run where none is set. Without -noreset Xvfb resets when its last client
# leaves, and Mono's System.Drawing closes its display just before Windows Forms opens its own: on a
# busy machine that connection comes during the reset and is refused ("Could not open display").
[ -n "$DISPLAY" ] || exec xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" bash "$PWD/tests/run.sh" "$@"
export MONO_IOMAP=all
dotnet build WinComeleo.slnx -nologo -v q -clp:ErrorsOnly
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
tools="$packages/nunit.consolerunner/3.16.3/tools"
passed=0; failed=0
# The culture start.sh starts the program under.
unset LC_ALL; export LANG=de_DE.UTF-8
for dll in tests/*/bin/Debug/*.Tests.dll; do
  # The runner sits beside the tests, so the program finds its files in Application.StartupPath.
  cp -rn "$tools"/. "$(dirname "$dll")/" || true
  runner="$(dirname "$dll")/nunit3-console.exe"
  # Each test assembly gets a fresh home (Mono's registry, %APPDATA%) and at most 15 minutes.
  home=$(mktemp -d)
  out=$(HOME=$home timeout 900 mono "$runner" "$dll" --noresult --inprocess --work=/tmp 2>&1) || true
  rm -rf "$home"
  line=$(echo "$out" | grep -E "^\s*Test Count: " | tail -1)
  if [ -z "$line" ]; then
    echo "$out"; echo "$dll: no test summary"; failed=$((failed + 1)); continue
  fi
  p=$(echo "$line" | sed -E 's/.*Passed: ([0-9]+).*/\1/'); f=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
  [ "$f" = 0 ] || echo "$out" | sed -n '/^Errors, Failures and Warnings/,/^Test Run Summary/p'
  echo "$dll: $p passed, $f failed"
  passed=$((passed + p)); failed=$((failed + f))
done
echo "$passed passed, $failed failed"
[ "$failed" = 0 ] && [ "$passed" -gt 0 ]
