#!/bin/bash
# Starts the program here: the database side (the SQL Server stand-in, stubs/sqlserver) when it
# is down, then the main menu bin/FkHanbai.exe, or with a PG ID the one program
# bin/FkHb_<PG_ID>.exe, under Mono. Both get the start arguments "KaiCd InpMan Tanmatu TanmatuName"
# (the menu reads the terminal from them; its company and user come from the login).
# Usage: bash start.sh [PG_ID]        e.g. bash start.sh        bash start.sh M50
set -e
cd "$(dirname "$0")"

if [ -f stubs/sqlserver/start.sh ]; then
    bash stubs/sqlserver/start.sh
fi

# the stand-in printer device (stubs/printer)
bash stubs/printer/start.sh >/dev/null 2>&1 || true
# the stand-in mail server (stubs/smtp)
bash stubs/smtp/start.sh >/dev/null 2>&1 || true
# the stand-in Azure file share (stubs/azurefiles) that WebReport publishing writes to
bash stubs/azurefiles/start.sh >/dev/null 2>&1 || true

# what the desktop opens the program's files and addresses with (xdg-open: .xlsx, .txt, .pdf, .htm, http(s), mailto)
need=()
for p in xdg-utils gnumeric mousepad mupdf netsurf-gtk sylpheed; do
    dpkg -s "$p" >/dev/null 2>&1 || need+=("$p")
done
if [ ${#need[@]} -gt 0 ]; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null || true
fi
# netsurf-gtk claims web pages but not the http(s) addresses themselves
[ -n "$(xdg-mime query default x-scheme-handler/https 2>/dev/null)" ] || xdg-mime default netsurf-gtk.desktop x-scheme-handler/http x-scheme-handler/https 2>/dev/null || true

if [ -n "$1" ]; then
    EXE=bin/FkHb_$1.exe
else
    EXE=bin/FkHanbai.exe
fi
if [ ! -f "$EXE" ]; then
    echo "$EXE is not built (dotnet build MiteRio.sln)" >&2
    exit 1
fi

# the program was written for Japanese Windows: dates and numbers in the Japanese culture, and its
# code page (Shift_JIS) as the system encoding its text files are written in
locale -a 2>/dev/null | grep -qix 'ja_JP.sjis' || localedef -f SHIFT_JIS -i ja_JP ja_JP.SJIS 2>/dev/null || true
export MONO_IOMAP=all LANG=ja_JP.SJIS
# started in its own folder, as on Windows (the menu's manuals are ..\Manual from there)
cd bin
EXE=${EXE#bin/}
if [ -n "$DISPLAY" ]; then
    exec mono "$EXE" 0001 9999 T001 TERM1
else
    exec xvfb-run -a mono "$EXE" 0001 9999 T001 TERM1
fi
