#!/bin/bash
# Runs a command against the stand-in for the photometer and the rotary table's motor controller
# (Devices.exe, built beforehand by the caller; DEVICES_EXE overrides its path).
# Two socat pty pairs: the program sees /dev/ttyUSB90 (photometer) and /dev/ttyUSB91 (table);
# the stand-in opens the far ends. Mono gets a MONO_CONFIG that lets SerialPort.Open work on a pty.
# GALVINIA_TTY_FOTOMETRO and GALVINIA_TTY_MESA choose other device names (exported to the command).
# Usage: stubs/Devices/start.sh mono src/bin/Debug/net48/Galvinia.exe
#        stubs/Devices/start.sh xvfb-run -a mono xunit.console.exe Tests.dll
set -u
here=$(cd "$(dirname "$0")" && pwd)
export GALVINIA_TTY_FOTOMETRO=${GALVINIA_TTY_FOTOMETRO:-/dev/ttyUSB90}
export GALVINIA_TTY_MESA=${GALVINIA_TTY_MESA:-/dev/ttyUSB91}
exe=${DEVICES_EXE:-$here/bin/Debug/net48/Devices.exe}
[ -f "$exe" ] || { echo "start.sh: $exe not built" >&2; exit 2; }
[ $# -gt 0 ] || { echo "usage: $0 command [args...]" >&2; exit 2; }

tmp=$(mktemp -d /tmp/galvinia-devices.XXXXXX)
pids=()
cleanup() {
    for p in "${pids[@]}"; do kill "$p" 2>/dev/null; done
    for p in "${pids[@]}"; do wait "$p" 2>/dev/null; done
    for l in "$GALVINIA_TTY_FOTOMETRO" "$GALVINIA_TTY_MESA"; do
        [ -L "$l" ] && [ ! -e "$l" ] && rm -f "$l"
    done
    rm -rf "$tmp"
}
trap cleanup EXIT
trap 'exit 130' INT TERM

# Stale links from an earlier run are replaced.
for l in "$GALVINIA_TTY_FOTOMETRO" "$GALVINIA_TTY_MESA"; do [ -L "$l" ] && rm -f "$l"; done
socat pty,raw,echo=0,link="$GALVINIA_TTY_FOTOMETRO" pty,raw,echo=0,link="$tmp/photometer" & pids+=($!)
socat pty,raw,echo=0,link="$GALVINIA_TTY_MESA" pty,raw,echo=0,link="$tmp/table" & pids+=($!)
for i in $(seq 50); do
    [ -e "$GALVINIA_TTY_FOTOMETRO" ] && [ -e "$GALVINIA_TTY_MESA" ] && [ -e "$tmp/photometer" ] && [ -e "$tmp/table" ] && break
    sleep 0.1
done

mono "$exe" "$tmp/photometer" "$tmp/table" >"$tmp/devices.log" 2>&1 & pids+=($!)
for i in $(seq 100); do
    grep -q "Devices ready" "$tmp/devices.log" && break
    sleep 0.1
done
grep -q "Devices ready" "$tmp/devices.log" || { echo "start.sh: stand-in did not start" >&2; cat "$tmp/devices.log" >&2; exit 1; }

# MonoPosixHelper's set_signal (DTR/RTS) fails on a pty, and so does set_attributes once the pty
# already has the requested speed (a second Open: glibc's tcsetattr sees the pty drop PARENB/CS7).
# Both are mapped to a harmless call, before the library's own dllmap line; socat keeps the pty raw.
# user32.dll (Windows only) stands in the same way: ReleaseCapture and SendMessageA, with which the
# progress panel's title lets Windows drag the panel, do nothing here and the panel stays in place.
sed -e '0,/<dllmap dll="MonoPosixHelper"/s||<dllmap dll="MonoPosixHelper"><dllentry dll="libc.so.6" name="set_signal" target="getpid"/><dllentry dll="libc.so.6" name="set_attributes" target="getpid"/></dllmap>\n&|' \
    -e 's|</configuration>|<dllmap dll="user32.dll"><dllentry dll="libc.so.6" name="ReleaseCapture" target="getpid"/><dllentry dll="libc.so.6" name="SendMessageA" target="getpid"/></dllmap>\n&|' \
    /etc/mono/config >"$tmp/mono-config"
export MONO_CONFIG=$tmp/mono-config
export MONO_IOMAP=all

"$@"
