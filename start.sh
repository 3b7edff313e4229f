#!/usr/bin/env bash
# Starts the program: builds it if needed, starts the private PostgreSQL cluster and the stand-ins, then runs the
# launcher on the current display.  Usage: ./start.sh ProcessMode,type   (e.g. ./start.sh 1,03)
set -eu
cd "$(dirname "$0")"
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/fonts.conf"
exe=001_jppelroraLabelPrintClientH02P01V/src/bin/Debug/net48/jppelroraLabelPrintClientH02P01V.exe
dotnet build 001_jppelroraLabelPrintClientH02P01V/src/jppelroraLabelPrintClientH02P01V.vbproj -nologo -v:q -clp:ErrorsOnly
db/dbctl.sh start
# the center stand-in (stubs/CenterServer) on the CenterAddress of Settings.XML; a second copy just exits
dotnet build stubs/CenterServer/CenterServer.vbproj -nologo -v:q -clp:ErrorsOnly
(mono stubs/CenterServer/bin/Debug/net48/CenterServer.exe "$(dirname "$exe")/Configuration/Settings.XML" \
    /tmp/labelprint-center >/tmp/labelprint-center.log 2>&1 &)
cd "$(dirname "$exe")"
exec mono "$(basename "$exe")" "$@"
