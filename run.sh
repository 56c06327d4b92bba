#!/usr/bin/env bash
# Builds and tests the program, or starts one of its programs, under Mono with the Windows
# stand-in of stubs/windows (README):
#   ./run.sh test                 build everything and run all tests
#   ./run.sh console ARGUMENTS    start the command-line program
#   ./run.sh gui [PROFILE]        start the Windows Forms program
set -e
here=$(cd "$(dirname "$0")" && pwd)

# Both programs host forms, so they need an X display. Without -noreset the server resets when its
# last client leaves, and a program that starts just then finds no display.
if [ -z "$DISPLAY" ]; then
    exec xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" "$0" "$@"
fi

export MONO_IOMAP=all
windows=$here/002_ITLUconsole/src/bin/Debug/net48/libkernel32.so
command=$1
shift || true
case "$command" in
    test)
        dotnet build "$here/ITLU.slnx"
        LD_PRELOAD=$windows dotnet test "$here/ITLU.slnx" --no-build "$@"
        ;;
    console|gui)
        program=$here/002_ITLUconsole/src/bin/Debug/net48/ITLUconsole.exe
        [ "$command" = gui ] && program=$here/003_ITLUgui/src/bin/Debug/net48/ITLUgui.exe
        [ -f "$program" ] || dotnet build "$here/ITLU.slnx" > /dev/null
        LD_PRELOAD=$windows exec mono "$program" "$@"
        ;;
    *)
        sed -n '2,6p' "$0"
        exit 2
        ;;
esac
