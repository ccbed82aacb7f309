#!/usr/bin/env bash
# Builds and serves the page at http://127.0.0.1:8080/SignIn.aspx until stopped (Ctrl+C).
. "$(dirname "$0")/setup.sh"
trap "exit 130" INT TERM
echo "Serving http://127.0.0.1:$PORT/SignIn.aspx (Ctrl+C stops)"
wait
