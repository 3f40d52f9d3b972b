#!/usr/bin/env bash
# Prepares the run folder (run/ at the root, or $RUN_DIR) and starts the example host under Mono:
#   bash stubs/Host/start.sh COMMAND COMPANY [CASHIER]
# GPATH = run/gpath (INI/WelmeTec.ini, INI/Suite.ini, WelmeTec.db, Suite.db, Secteurs/, logs),
# G7PATH = run/g7path (WelmeTec.msg, DesignReport/). What exists already is kept; delete the run
# folder to start over.
set -euo pipefail
root=$(cd "$(dirname "$0")/../.." && pwd)
run=${RUN_DIR:-$root/run}
dotnet build "$root/stubs/Host/Host.vbproj" -nologo -v q -o "$run/bin" >/dev/null

export GPATH="$run/gpath" G7PATH="$run/g7path" MONO_IOMAP=all
mkdir -p "$GPATH/INI" "$G7PATH/DesignReport"
[ -f "$GPATH/INI/WelmeTec.ini" ] || cp "$root/src/WelmeTec.ini" "$GPATH/INI/"
[ -f "$GPATH/INI/Suite.ini" ] || cp "$root/stubs/Suite.ini" "$GPATH/INI/"
[ -f "$G7PATH/WelmeTec.msg" ] || cp "$root/src/WelmeTec.msg" "$G7PATH/"
for model in "$root"/src/DesignReport/*.xls; do
  [ -e "$model" ] && { [ -f "$G7PATH/DesignReport/$(basename "$model")" ] || cp "$model" "$G7PATH/DesignReport/"; }
done
[ -f "$GPATH/Suite.db" ] || sqlite3 "$GPATH/Suite.db" < "$root/stubs/host.sql"
[ -f "$GPATH/WelmeTec.db" ] || cat "$root/src/WelmeTec.sql" "$root/stubs/welmetec-sample.sql" | sqlite3 "$GPATH/WelmeTec.db"
# The Excel stand-in's registration, which ExcelApplication.IsExcelInstalled looks for.
csharp -e 'Microsoft.Win32.Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Classes\Excel.Application\CurVer").SetValue("", "Excel.Application.16");'

exec mono "$run/bin/Host.exe" "$@"
