#!/usr/bin/env bash
# Builds the tuner and the stand-in ECU, puts the stand-in behind a pseudo-terminal named COM1 in
# run/ (the tuner's working folder), starts the tuner there under Mono (under Xvfb when there is
# no display) and stops the stand-in when the tuner closes. Edit run/inputs.txt while it runs to
# change the stand-in's sensor readings and status bits.
set -e
cd "$(dirname "$0")"
dotnet build src -nologo -v q
dotnet build stubs -nologo -v q
mkdir -p run
[ -f run/inputs.txt ] || printf 'rpm=900\nload=50\nthrottle=20\ncoolant=80\nair=25\nbattery=13.8\no2=0.5\ntpsraw=40\nstatus=0\n' > run/inputs.txt
cd run
socat pty,raw,echo=0,link=COM1 exec:"mono $PWD/../stubs/bin/Debug/net48/StandInEcu.exe $PWD" &
ecu=$!
trap 'kill $ecu 2>/dev/null' EXIT
if [ -n "$DISPLAY" ]; then
    mono ../src/bin/Debug/net48/InjectionTuner.exe
else
    xvfb-run -a -s "-screen 0 1280x1024x24" mono ../src/bin/Debug/net48/InjectionTuner.exe
fi
