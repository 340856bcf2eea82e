#!/bin/sh
# Stand-in for the Windows programs that the kiosk starts with Shell (the washer, IE, explorer.exe,
# C:\boot.exe, the scanner wizard, OpenOffice, Word, Excel): it records the name it was started
# as and its arguments, a line each, in started.log in the working folder, and exits.
printf '%s\n' "$0 $*" >> started.log
