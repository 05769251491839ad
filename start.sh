#!/bin/bash
# Starts COMPASS under Mono with the sensor-unit stand-in (stubs/UnitStandIn), after seeding the
# settings folder so that the program talks to 127.0.0.1 only.
#   ./start.sh [lan|usb] [stand-in options...]
# lan (default): the stand-in listens on UDP 127.0.0.1:10342 and answers to 127.0.0.1:10343.
# usb: socat makes the pty pair /dev/ttyUSB0 (the program's end) and /tmp/unit-tty (the unit's).
# Lines typed into this terminal go to the stand-in (e.g. "errors 4", "inputs 129", "pio on").
set -e
ROOT=$(cd "$(dirname "$0")" && pwd)
MODE=${1:-lan}
[ $# -gt 0 ] && shift

SETTINGS="$HOME/AESystem/COMPASS"
VERSION="AE SYSTEM SUPPORT TOOL(PEGASUS) PARAMETER FILE 2025.06.04"
CSV="$SETTINGS/pegasus_settings.csv"
INI="$SETTINGS/appsettings.ini"
mkdir -p "$SETTINGS"
# A missing or damaged settings file is replaced by the program with defaults that hold another
# address, so seed one first. Its keys are Japanese when the program runs under ja-JP.
KEY=PegasusAddress
MKEY=MelsecAddress
PKEY=MelsecPort
case "${LC_ALL:-$LANG}" in ja_JP*) KEY='Pegasus IPアドレス'; MKEY='マスタ/PC IPアドレス'; PKEY='マスタ/PC ポート番号' ;; esac
if [ "$(head -n1 "$CSV" 2>/dev/null | tr -d '\r' | sed 's/^\xEF\xBB\xBF//')" != "$VERSION" ] || ! grep -q "^$KEY," "$CSV"; then
    printf '%s\r\n%s,127.0.0.1\r\n' "$VERSION" "$KEY" > "$CSV"
fi
# The PC (master) address and port that an upload writes to the unit, which then answers there.
sed -i "\#^$MKEY,#d;\#^$PKEY,#d" "$CSV"
printf '%s,127.0.0.1\r\n%s,10343\r\n' "$MKEY" "$PKEY" >> "$CSV"
TYPE=1
[ "$MODE" = usb ] && TYPE=0
OTHER=$(grep -v -E '^(\[conn\]|(type|com|addr|port|myport)=)' "$INI" 2>/dev/null || true)
printf '[conn]\ntype=%s\ncom=/dev/ttyUSB0\naddr=127.0.0.1\nport=10342\nmyport=10343\n%s\n' "$TYPE" "$OTHER" > "$INI"

if [ -z "$DISPLAY" ]; then
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    XVFB=$!
    export DISPLAY=:99
    sleep 1
fi

UNIT="$ROOT/stubs/UnitStandIn/bin/Debug/net48/UnitStandIn.exe"
if [ "$MODE" = usb ]; then
    socat pty,raw,echo=0,link=/dev/ttyUSB0 pty,raw,echo=0,link=/tmp/unit-tty &
    SOCAT=$!
    sleep 1
    mono "$UNIT" --tty /tmp/unit-tty "$@" 0<&0 &
else
    mono "$UNIT" --port 10342 --pc-addr 127.0.0.1 --pc-port 10343 "$@" 0<&0 &
fi
STANDIN=$!

cd "$ROOT/src/bin/Debug/net48"
# The Windows UI fonts that the forms are laid out for (stubs/fonts.conf).
export FONTCONFIG_FILE="$ROOT/stubs/fonts.conf"
if [ "$MODE" = usb ]; then
    # The pty has no modem lines; the ptyserial stand-in lets Mono's SerialPort open it.
    export LD_PRELOAD="$ROOT/stubs/ptyserial/bin/libptyserial.so"
fi
MONO_IOMAP=all mono COMPASS.exe || true
kill $STANDIN ${SOCAT:-} ${XVFB:-} 2>/dev/null || true
