#!/bin/sh
# Stands in for the Windows slmgr.vbs script: runs slmgr.exe built next to this file under Mono.
exec mono "$(dirname "$(readlink -f "$0")")/bin/Debug/net48/slmgr.exe" "$@"
