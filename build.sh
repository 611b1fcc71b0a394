#!/usr/bin/env bash
# Builds every part that compiles (native stand-ins in stubs/ first, then AlreViaSuite.slnx)
# and runs all tests under Mono and Xvfb. Needs: .NET SDK, mono-devel,
# libmono-system-windows-forms4.0-cil, xvfb, xauth, gcc, make (.ci/run installs them).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
if [ -f stubs/Makefile ]; then make -C stubs; fi
dotnet build AlreViaSuite.slnx -nologo -v q
xvfb-run -a dotnet test AlreViaSuite.slnx --no-build -nologo
