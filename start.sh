#!/usr/bin/env bash
# Starts the program under Mono, under Xvfb when there is no display. It plays the installer's
# part first: the App_Path (rules workbook) and Def_file_locs (case files) preferences of AM26 are
# pointed at data/ in Mono's registry.
set -e
here=$(cd "$(dirname "$0")" && pwd)
dotnet build "$here/src/AM.vbproj" -v q -nologo >/dev/null
csharp -r:Microsoft.VisualBasic -e "Microsoft.VisualBasic.Interaction.SaveSetting(\"AM26\", \"Preferences\", \"App_Path\", \"$here/data/\"); Microsoft.VisualBasic.Interaction.SaveSetting(\"AM26\", \"Preferences\", \"Def_file_locs\", \"$here/data/\");"
export MONO_IOMAP=all
exe="$here/src/bin/Debug/net48/AM.exe"
if [ -n "$DISPLAY" ]; then exec mono "$exe" "$@"; else exec xvfb-run -a -s "-screen 0 1024x768x24" mono "$exe" "$@"; fi
