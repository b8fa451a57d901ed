#!/bin/bash
# Stand-in for the GSM modem on the SMS port: a pseudo-terminal at <port> (what the program's SMSPortNo names),
# its other end joined by socat to SmsModem, which keeps each SMS in <folder>. socat ends when the program
# closes the port, so it is started again for the next session. Runs until killed.   Usage: start.sh <port> <folder>
PORT=$1; DIR=$2; HERE=$(cd "$(dirname "$0")" && pwd)
while true; do
  socat pty,raw,echo=0,link="$PORT",wait-slave EXEC:"dotnet $HERE/bin/Release/net10.0/SmsModem.dll $DIR"
done
