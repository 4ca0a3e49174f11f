#!/usr/bin/env bash
# quameBex on Mono: ./run.sh test (build, then run the tests under Xvfb) or ./run.sh start
# (build, then start the program on $DISPLAY, or under Xvfb when there is none) or
# ./run.sh server [PORT] [FOLDER] (build, then start the back-office server stand-in).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/fonts.conf"

# The program's folder, \program files\quamebex on the device. The code spells it three ways and
# Mono's MONO_IOMAP turns backslashes into slashes but leaves the case, so the other spellings
# are links to the one folder.
folder() {
  mkdir -p "/program files/quamebex"
  [ -e "/program files/quameBex" ] || ln -s quamebex "/program files/quameBex"
  [ -e "/Program Files" ] || ln -s "program files" "/Program Files"
  cp stubs/CmdSwitch/bin/Debug/net48/CmdSwitch.exe "/program files/quamebex/"
}

dotnet build tests/quameBex.Tests.vbproj -nologo -v q
folder
case "${1:-start}" in
  test) xvfb-run -a -s "-screen 0 800x600x24" mono --debug tests/bin/Debug/net48/quameBex.Tests.exe "${@:2}" ;;
  start)
    if [ -n "${DISPLAY:-}" ]; then mono src/bin/Debug/net48/quameBex.exe
    else xvfb-run -a -s "-screen 0 800x600x24" mono src/bin/Debug/net48/quameBex.exe; fi ;;
  server) mono stubs/TdsServer/bin/Debug/net48/TdsServer.exe "${2:-14330}" "${3:-server-data}" cmartdat ;;
  *) echo "usage: ./run.sh test|start|server" >&2; exit 2 ;;
esac
