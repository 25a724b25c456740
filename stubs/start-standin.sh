#!/usr/bin/env bash
# Starts the program against the transmitter stand-in (stubs/FalconTx): builds both, makes a
# pseudo-terminal pair with socat whose one end the program lists as /dev/ttyUSB0, starts the
# stand-in on the other end, starts the program, and ends the stand-in and the pair when the
# program closes. The stand-in writes what it takes to /tmp/falcontx.log.
# Usage: bash stubs/start-standin.sh [STICK0 STICK1 STICK2 STICK3 [BATTERY]]
set -e
cd "$(dirname "$0")/.."
port=/dev/ttyUSB0
line=/tmp/falcontx
dotnet build -v q -nologo stubs/FalconTx/FalconTx.vbproj
dotnet build -v q -nologo src/Welnodor.vbproj
socat pty,link=$port,raw,echo=0 pty,link=$line,raw,echo=0 &
pair=$!
trap 'kill $transmitter $pair 2>/dev/null' EXIT
while [ ! -e $port ] || [ ! -e $line ]; do sleep 0.1; done
mono stubs/FalconTx/bin/Debug/net48/FalconTx.exe $line "$@" 2>/tmp/falcontx.log &
transmitter=$!
bash stubs/serial-line.sh mono src/bin/Debug/net48/Welnodor.exe
