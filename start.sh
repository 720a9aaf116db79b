#!/usr/bin/env bash
# Starts ZENSADEX on $DISPLAY with its stand-ins: the voice service (stubs/VoiceService) on a free
# loopback port with the sample mailbox, the sample contacts, and an SMS inbox folder
# ($SMS_INBOX, /tmp/zensadex-sms by default). The service stops when the program ends.
set -eu
cd "$(dirname "$0")"
dotnet build src/ZENSADEX.vbproj -nologo -v q
dotnet build stubs/VoiceService/VoiceService.vbproj -nologo -v q
log=$(mktemp)
mono stubs/VoiceService/bin/Debug/net48/VoiceService.exe 0 stubs/VoiceService/mailbox.xml > "$log" &
service=$!
trap 'kill $service' EXIT
until grep -q '^Listening on ' "$log"; do sleep 0.2; done
tail -n +1 -f --pid=$service "$log" &
export GV_BASE_URL=$(sed -n 's/^Listening on //p' "$log")
export POOM_CONTACTS=$PWD/stubs/contacts.xml SMS_INBOX=${SMS_INBOX:-/tmp/zensadex-sms} MONO_IOMAP=all
mkdir -p "$SMS_INBOX"
cd src/bin/Debug/net48
mono ZENSADEX.exe
