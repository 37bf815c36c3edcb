#!/bin/bash
# Starts one part under Mono: ./start.sh 006_SPDataTrans [args]   (or ./start.sh host [file] for the host stand-in)
# MONO_IOMAP=all maps the code's backslash paths; Xvfb is used only when there is no display.
cd "$(dirname "$0")"
part=$1; shift
if [ "$part" = host ]; then exe=out/MDrafWin/MDrafSpr64.exe
else exe=$(ls out/$(basename "$(ls -d "$part"/src/*.??proj)" | sed 's/\.[a-z]*proj$//')/*.exe | grep -v MDrafSpr64 | head -1); fi
export MONO_IOMAP=all
if [ -z "$DISPLAY" ]; then exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe" "$@"; fi
exec mono "$exe" "$@"
