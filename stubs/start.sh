#!/bin/bash
# Starts GamePOS here with its stand-ins: builds the program, the SQL Server stand-in and the card
# reader stand-in (libwinscard.so beside GamePOS.exe), starts the SQL Server stand-in on a fresh
# database loaded with the schema and the sample data (this machine registered as the POS), then the
# program, under Xvfb when there is no display.
set -e
cd "$(dirname "$0")/.."
dotnet build -v q -c Release src/GamePOS.vbproj
dotnet build -v q -c Release stubs/SqlServer/SqlServer.vbproj
APP=src/bin/Release/net48
gcc -shared -fPIC -o $APP/libwinscard.so stubs/winscard/winscard.c
# This machine's MAC as SplashFrm reads it: the first interface that is up, loopback aside.
for nic in /sys/class/net/*; do
    [ "$(cat $nic/operstate)" = up ] && [ "$(basename $nic)" != lo ] && { MAC=$(tr -d ':\n' < $nic/address | tr a-f A-F); break; }
done
sed "s/__POSMAC__/$MAC/" stubs/SqlServer/SampleData.sql > /tmp/gamepos-sample.sql
rm -f /tmp/gamepos.db*
mono stubs/SqlServer/bin/Release/net48/SqlServer.exe --data /tmp/gamepos.db src/Database/GamePOS.sql /tmp/gamepos-sample.sql > /tmp/gamepos-sqlserver.log 2>&1 &
SERVER=$!
trap 'kill $SERVER' EXIT
until grep -q listening /tmp/gamepos-sqlserver.log; do kill -0 $SERVER; sleep 0.2; done
export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then mono $APP/GamePOS.exe; else xvfb-run -a -s "-screen 0 1024x768x24" mono $APP/GamePOS.exe; fi
