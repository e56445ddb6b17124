#!/usr/bin/env bash
# Builds the whole suite (solution, native stand-ins, run folder) and runs the tests with mono
# under Xvfb; ends with the line "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
dotnet build TimerSuite.sln -nologo -v q -clp:ErrorsOnly || exit 1
pkgs=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$pkgs/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe"
out=$(mktemp -d)
export MONO_IOMAP=all
mkdir -p "$out/home"
run_tests() {
  timeout -k 10 480 xvfb-run -a -s "-screen 0 1280x1024x24" env HOME="$out/home" XDG_DATA_HOME="$out/home/.local/share" XDG_CONFIG_HOME="$out/home/.config" LD_PRELOAD="$PWD/run/libuser32.so" LD_LIBRARY_PATH="$PWD/run" \
    mono "$runner" tests/TimerSuite.Tests/bin/Debug/TimerSuite.Tests.dll -parallel none -noshadow -xml "$out/results.xml" "$@"
}
run_tests "$@"
rc=$?
# The tests run several UI threads in one process, which libgdiplus's font code does not always
# survive (a native crash, after which Mono's crash report may hang; no results written): such a
# run, stopped after 8 minutes at most, is made again, twice at most.
for again in 1 2; do
  [ -s "$out/results.xml" ] && break
  echo "the test host crashed; running the tests again"
  rm -rf "$out/home"; mkdir -p "$out/home"
  run_tests "$@"
  rc=$?
done
count() { grep -o "<assembly [^>]*" "$out/results.xml" 2>/dev/null | grep -o " $1=\"[0-9]*\"" | grep -o '[0-9]*' | paste -sd+ | bc; }
passed=$(count passed)
failed=$(count failed)
echo "${passed:-0} passed, ${failed:-0} failed"
[ "$rc" -eq 0 ] && [ "${failed:-1}" -eq 0 ] && [ "${passed:-0}" -gt 0 ]
