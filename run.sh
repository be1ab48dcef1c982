#!/usr/bin/env bash
# Starts the ICBG program under Mono. It builds the solution when needed, puts the shipped
# settings into the per-user folder when they are not there yet, puts the API stand-in beside the
# program and, when no DISPLAY is set, gives the program an Xvfb display of its own that stays up
# for restarts. This script's standard input goes to the stand-in: type host lines into it.
set -euo pipefail
cd "$(dirname "$0")"

bin=src/AlgorithmicOrders/bin/Debug/net48
exe=$bin/AlgoOrder-ICBG.exe
standin=stubs/CELStandIn/bin/Debug/net48/CELStandIn.dll

if [ ! -f "$exe" ] || [ ! -f "$standin" ] || [ -n "$(find src stubs \
     -type f -newer "$exe" -not -path '*/bin/*' -not -path '*/obj/*' -print -quit)" ]; then
  dotnet build AlgorithmicOrders.slnx -nologo -v q >&2
fi

# The local application data folder, the company's first three letters, the exe name.
userdir="${XDG_DATA_HOME:-$HOME/.local/share}/Dal/AlgoOrder_ICBG"
(cd "$bin/Settings" && find . -type f) | while read -r f; do
  [ -e "$userdir/$f" ] || install -D -m 644 "$bin/Settings/$f" "$userdir/$f"
done

cp "$standin" "$bin/"

if [ -z "${DISPLAY:-}" ]; then
  state="${TMPDIR:-/tmp}/algoorder-icbg-xvfb"
  if ! { [ -f "$state" ] && read -r n pid < "$state" && kill -0 "$pid" 2>/dev/null; }; then
    n=90
    while [ -e "/tmp/.X$n-lock" ]; do n=$((n + 1)); done
    setsid Xvfb ":$n" -nolisten tcp >/dev/null 2>&1 < /dev/null &
    pid=$!
    echo "$n $pid" > "$state"
    for _ in $(seq 50); do [ -e "/tmp/.X11-unix/X$n" ] && break; sleep 0.1; done
  fi
  export DISPLAY=":$n"
  echo "Display :$n (Xvfb pid $pid, kept for restarts)" >&2
fi

export MONO_IOMAP=all
status=0
mono "$exe" "$@" || status=$?
# Restart starts the program anew in this process group: stay in the foreground while it runs,
# so that it keeps reading this standard input.
pgid=$(ps -o pgid= $$ | tr -d ' ')
while pgrep -g "$pgid" -f 'AlgoOrder-ICBG\.exe' >/dev/null; do sleep 1; done
exit "$status"
