#!/usr/bin/env bash
# Builds, starts the host and runs the tests of tests/ against it over HTTP.
. "$(dirname "$0")/setup.sh"
dotnet test "$ROOT/tests/Tests.vbproj" -nologo
