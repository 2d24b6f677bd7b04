#!/bin/bash
# Builds every part (All.sln) for net48; the outputs run under Mono.
set -e
cd "$(dirname "$0")"
dotnet build All.sln -nologo -clp:ErrorsOnly "$@"
