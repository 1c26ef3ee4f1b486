#!/usr/bin/env bash
# Builds and starts the site with start.sh, waits until it answers, runs the tests against it and
# stops the site again.
set -e
cd "$(dirname "$0")"
log=$(mktemp)
setsid bash start.sh > "$log" 2>&1 &
site=$!
trap 'kill -- -$site 2>/dev/null; rm -f "$log"' EXIT
until curl -sf -o /dev/null http://127.0.0.1:8080/mobile/cydetec/step1.aspx; do
  kill -0 $site 2>/dev/null || { cat "$log"; exit 1; }
  sleep 2
done
dotnet test tests/Step1Tests.vbproj
