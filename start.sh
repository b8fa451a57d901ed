#!/usr/bin/env bash
# Starts the SQL Server stand-in (data in ./data, made from src/Database the first time) and the
# program on the display ($DISPLAY, or a new Xvfb display when there is none).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/fonts.conf"   # the forms' font, Microsoft Sans Serif, as Liberation Sans
mkdir -p "$HOME/Desktop"   # where Mono's file dialogs start; they refuse to open without it
dotnet build stubs/SqlServer -c Release -v q -nologo
dotnet build src -v q -nologo
dotnet build stubs/Weighbridge -c Release -v q -nologo
rm -f WEIGHBRIDGE; . stubs/Weighbridge/weighbridge.sh "$(mktemp -d)" .
if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
  dotnet stubs/SqlServer/bin/Release/net10.0/SqlServer.dll 1433 data src/Database > data.log 2>&1 &
  for i in $(seq 1 100); do grep -q listening data.log 2>/dev/null && break; sleep 0.2; done
fi
# The mail server stand-in (once stubs/SmtpServer/setup.sh has made its certificate) and the SMS modem stand-in
# on the port the shipped SMSPortNo names.
if [ -f /etc/calritec-smtp/cert.pem ] && ! (exec 3<>/dev/tcp/127.0.0.1/587) 2>/dev/null; then
  dotnet build stubs/SmtpServer -c Release -v q -nologo
  OPENSSL_CONF=stubs/SmtpServer/tls.cnf dotnet stubs/SmtpServer/bin/Release/net10.0/SmtpServer.dll 587 data/mail \
    /etc/calritec-smtp/cert.pem /etc/calritec-smtp/key.pem greetings@calritec.test StandIn-Mail-26 > data/mail.log 2>&1 &
fi
if [ ! -e /tmp/calritec-sms ]; then
  dotnet build stubs/SmsModem -c Release -v q -nologo
  setsid bash stubs/SmsModem/start.sh /tmp/calritec-sms data/sms > data/sms.log 2>&1 &
fi
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a -s "-screen 0 1280x800x24" mono src/bin/Debug/net48/CALRITEC.exe; fi
exec mono src/bin/Debug/net48/CALRITEC.exe
