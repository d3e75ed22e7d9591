#!/usr/bin/env bash
# Starts the module: PostgreSQL with the schema and seed (loaded only once), the mail stand-in on
# port 2525 writing to mail/, downloads to downloads/, then the example host with the given
# screen and keys, reading commands from the terminal or a piped file.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all GIZMOX_DOWNLOADS="${GIZMOX_DOWNLOADS:-$PWD/downloads}"
bash scripts/db.sh inovar
[ -f example/bin/Debug/net48/Example.exe ] || dotnet build AcoesDisciplinares.sln -nologo -v q -clp:ErrorsOnly >&2
mkdir -p mail "$GIZMOX_DOWNLOADS"
if ! (exec 3<>/dev/tcp/127.0.0.1/2525) 2>/dev/null; then
  mono stubs/SmtpSink/bin/Debug/net48/SmtpSink.exe 2525 "$PWD/mail" >/dev/null 2>&1 &
  sink=$!
  trap 'kill $sink 2>/dev/null' EXIT
fi
mono example/bin/Debug/net48/Example.exe "$@"
