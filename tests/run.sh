#!/usr/bin/env bash
# Builds the program and the tests, (re)creates the database from db/, then runs the tests under mono
# (inside xvfb-run, since tests open windows), in the program's folder as the start runs it.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Tests.vbproj -nologo -v q
bash ../db/setup.sh bin/Debug/net48
# Head office's FTP server: a local vsftpd (vsftpd.conf), started unless it already listens.
mkdir -p /tmp/ap601ftp/in /tmp/ap601ftp/empty && chown ftp /tmp/ap601ftp/in
(exec 3<>/dev/tcp/127.0.0.1/2121) 2>/dev/null || vsftpd "$PWD/vsftpd.conf"
cd bin/Debug/net48
export MONO_IOMAP=all
xvfb-run -a -s "-screen 0 1280x1024x24" mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe \
  Tests.dll -noshadow -parallel none "$@"
