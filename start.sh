#!/usr/bin/env bash
# Starts AVDManage with the stand-ins: real PowerShell from .tools, the Azure stand-in's modules
# and its state file (seeded from stubs/azure-seed.json when missing), Windir at the RDP client
# stand-in and fontconfig at fonts.conf. Arguments go to the program, e.g. ./start.sh bypassauth
here=$(cd "$(dirname "$0")" && pwd)
export PATH="$here/.tools:$PATH" MONO_IOMAP=all Windir="$here/stubs/windir" FONTCONFIG_FILE="$here/fonts.conf"
export PSModulePath="$here/stubs/Az/Modules${PSModulePath:+:$PSModulePath}"
export AVDMANAGE_AZURE_STATE="${AVDMANAGE_AZURE_STATE:-$HOME/.avdmanage-azure.json}"
[ -f "$AVDMANAGE_AZURE_STATE" ] || cp "$here/stubs/azure-seed.json" "$AVDMANAGE_AZURE_STATE"
exec mono "$here/src/bin/Debug/net48/AVDManage.exe" "$@"
