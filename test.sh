#!/usr/bin/env bash
# Builds every part and runs both test assemblies under Mono. Needs a display (xvfb-run -a) and,
# for 001 and 003, the SQL Server stand-in listening (see README.md).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Enterprise.slnx
export NTLM_USER_FILE="$PWD/stubs/ntlm_users"
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
mono "${packages%/}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
  tests/CSharpTests/bin/Debug/net48/CSharpTests.dll tests/VisualBasicTests/bin/Debug/net48/VisualBasicTests.dll -parallel none
