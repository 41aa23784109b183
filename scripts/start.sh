#!/usr/bin/env bash
# Starts the SQL Server stand-in on 127.0.0.1:14330 (data in ./data, made from db/ on first start), the mail server
# stand-in on smtp.gmail.com:587 (scripts/mail-host.sh points the name here; messages land in ./data/mail) and then the program
# under Mono (on $DISPLAY, or under Xvfb when there is none).
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build src/ALNOZA.vbproj -v q -nologo
dotnet build stubs/SqlServer/SqlServer.vbproj -v q -nologo
dotnet build stubs/MailServer/MailServer.vbproj -v q -nologo
bash scripts/pdf-printer.sh || true
bash scripts/mail-host.sh
mkdir -p data
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe 14330 data db > data/server.log 2>&1 &
server=$!
mono stubs/MailServer/bin/Debug/net48/MailServer.exe 587 data/mail /etc/alnoza-smtp/smtp.pfx > data/mail.log 2>&1 &
mail=$!
trap 'kill $server $mail' EXIT
until grep -q READY data/server.log; do sleep 0.2; done
if [ -n "${DISPLAY:-}" ]; then mono src/bin/Debug/net48/ALNOZA.exe; else xvfb-run -a mono src/bin/Debug/net48/ALNOZA.exe; fi
