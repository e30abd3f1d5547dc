#!/bin/sh
# Starts Miruzo, as built by `dotnet build src`, under Mono on this machine with what it needs:
# CUPS with the PDF printer as default, the stand-ins of stubs/ and MONO_IOMAP.
# Arguments are the files and folders to open.
here=$(cd "$(dirname "$0")" && pwd)
pgrep -x cupsd >/dev/null || cupsd
until lpstat -r >/dev/null 2>&1; do sleep 0.2; done
lpstat -d 2>/dev/null | grep -q ': PDF$' ||
    { lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E && lpadmin -d PDF; } 2>/dev/null
PATH="$here/stubs:$PATH" MONO_IOMAP=all exec mono "$here/src/bin/Debug/net48/Miruzo.exe" "$@"
