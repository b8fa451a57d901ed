#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, starts the SQL Server stand-in on a fresh data
# folder and the weighbridge stand-in, and runs the tests under Mono inside Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/fonts.conf"   # the forms' font, Microsoft Sans Serif, as Liberation Sans
mkdir -p "$HOME/Desktop"   # where Mono's file dialogs start; they refuse to open without it
# A large nursery: few collections during a test, so finalizers (fonts, regions) run mostly between tests, when the
# UI thread is idle (libgdiplus frees them unsafely alongside drawing: "double free" aborts).
export MONO_GC_PARAMS=nursery-size=128m
dotnet build stubs/SqlServer -c Release -v q -nologo
dotnet build stubs/Weighbridge -c Release -v q -nologo
dotnet build stubs/SmtpServer -c Release -v q -nologo
dotnet build stubs/SmsModem -c Release -v q -nologo
dotnet build tests/CALRITEC.Tests -v q -nologo
data=$(mktemp -d /tmp/calritec-test-data.XXXX); rmdir "$data"
log="$data.log"
dotnet stubs/SqlServer/bin/Release/net10.0/SqlServer.dll 1433 "$data" src/Database > "$log" 2>&1 &
server=$!
. stubs/Weighbridge/weighbridge.sh "$(mktemp -d /tmp/calritec-weighbridge.XXXX)" tests/CALRITEC.Tests/bin/Debug/net48
# The mail server (certificate from stubs/SmtpServer/setup.sh) and the SMS modem, on folders the tests read.
export CALRITEC_MAIL="$data.mail" CALRITEC_SMS="$data.sms" CALRITEC_SMS_PORT="$data.sms-port"
OPENSSL_CONF=stubs/SmtpServer/tls.cnf dotnet stubs/SmtpServer/bin/Release/net10.0/SmtpServer.dll 587 "$CALRITEC_MAIL" \
  /etc/calritec-smtp/cert.pem /etc/calritec-smtp/key.pem greetings@calritec.test StandIn-Mail-26 >> "$log.mail" 2>&1 &
mail=$!
setsid bash stubs/SmsModem/start.sh "$CALRITEC_SMS_PORT" "$CALRITEC_SMS" >> "$log.sms" 2>&1 &
sms=$!
trap 'kill $server $weighbridge $mail 2>/dev/null; kill -- -$sms 2>/dev/null || true' EXIT
for i in $(seq 1 100); do grep -q listening "$log" 2>/dev/null && break; sleep 0.2; done
grep -q listening "$log" || { cat "$log"; exit 1; }
nuget=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: *//')
xvfb-run -a mono "$nuget"xunit.runner.console/2.9.3/tools/net472/xunit.console.exe \
  tests/CALRITEC.Tests/bin/Debug/net48/CALRITEC.Tests.dll -noshadow "$@"
