#!/usr/bin/env bash
# Builds every part and runs all tests under Mono (see README).
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
projects=(
  001_ResourceService/src/ResourceService.vbproj
  002_GALVANO/src/App.vbproj
  tests/DataBuses.Tests/DataBuses.Tests.csproj
  tests/ResourceService.Tests/ResourceService.Tests.vbproj
  tests/App.Tests/App.Tests.vbproj
)
for p in "${projects[@]}"; do
  dotnet build "$p" -nologo -clp:ErrorsOnly || exit 1
done
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# One X server for every GUI test (-noreset: it stays up between the test processes); each test class
# runs in a process of its own.
for n in $(seq 90 199); do [ -e /tmp/.X$n-lock ] || break; done
Xvfb :$n -screen 0 1280x1024x24 -nolisten tcp -noreset >/dev/null 2>&1 & xvfb=$!
# The tests' private folders (AppData, shared memory, stations) lie in a temp folder of this run.
export TMPDIR; TMPDIR=$(mktemp -d)
trap 'kill $xvfb 2>/dev/null; rm -rf "$TMPDIR"' EXIT
for i in $(seq 50); do [ -e /tmp/.X11-unix/X$n ] && break; sleep 0.2; done
export DISPLAY=:$n
# The full names of the classes that hold tests, from the sources of a test project.
test_classes() {
  local root; root=$(sed -n 's:.*<RootNamespace>\(.*\)</RootNamespace>.*:\1:p' "$1"/*.*proj)
  for f in "$1"/*.vb "$1"/*.cs; do
    [ -e "$f" ] && awk -v root="$root" '
      /^[ \t]*[Nn]amespace /{ns=$2; sub(/[;{].*/,"",ns)}
      /(Public|public)( NotInheritable| sealed)? [Cc]lass /{for(i=1;i<=NF;i++) if($i ~ /^[Cc]lass$/){c=$(i+1); sub(/[^A-Za-z0-9_].*/,"",c)}}
      /<(Fact|Theory)|\[(Fact|Theory)/{if(c!="" && !(c in s)){s[c]=1; n=root; if(ns!="") n=(n==""?ns:n"."ns); print (n==""?c:n"."c)}}' "$f"
  done
}
# Ends the ResourceService processes that this run's tests started: those whose working folder lies in TMPDIR.
end_services() {
  local p
  for p in $(pgrep -u "$(id -u)" -f ResourceService.exe); do
    case "$(readlink "/proc/$p/cwd")" in "$TMPDIR"/*) kill "$p" 2>/dev/null;; esac
  done
}
passed=0; failed=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  for class in $(test_classes "$(dirname "$dll")/../../.."); do
    # WinForms under Mono and Xvfb now and then loses a window message: a class that fails or
    # hangs is run again, up to five times. A process still up 10 s after its stop signal (Mono's
    # crash handler can hang) is killed.
    for attempt in 1 2 3 4 5; do
      # The output goes to a file: a process the test left behind may hold an inherited pipe open.
      timeout -k 10 120 mono "$runner" "$dll" -class "$class" >"$TMPDIR/attempt.log" 2>&1 </dev/null
      out=$(cat "$TMPDIR/attempt.log")
      line=$(echo "$out" | grep -E 'Total: [0-9]+' | tail -1)
      if [ -n "$line" ] && echo "$line" | grep -q 'Errors: 0, Failed: 0'; then break; fi
      echo "$out"; echo "$class: attempt $attempt did not pass"
      end_services; sleep 1
    done
    echo "$class: $line"
    if [ -z "$line" ]; then failed=$((failed+1)); continue; fi
    total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/')
    bad=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+), Failed: ([0-9]+).*/\1+\2/')
    bad=$((bad)); failed=$((failed+bad)); passed=$((passed+total-bad))
  done
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]
