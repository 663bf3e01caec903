#!/bin/bash
# Starts the FP Manager (002) under Xvfb, installed in a fresh folder with what it needs from stubs/: the connection
# file CNXEvrara.UDL naming the SQLite stand-in of the ERP database (erp.db, made from stubs/ErpDatabase/erp_schema.sql),
# the simulated fiscal printer (FPSIM_DIR: its state, Z store and journal) and libpnpdll.so (mapped by App.exe.config).
# Build first: dotnet build 002_CYRILIO/src/App.vbproj
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
# Windows time-zone ids resolve through TZDIR.
. stubs/tzdir.sh
app="$(mktemp -d)"
cp -r 002_CYRILIO/src/bin/Debug/net48/. "$app/"
printf '[oledb]\r\n; Everything after this line is an OLE DB initstring\r\nProvider=SQLite;Data Source=erp.db\r\n' > "$app/CNXEvrara.UDL"
sqlite3 "$app/erp.db" < stubs/ErpDatabase/erp_schema.sql
# The splash reads the version of the ERP's Access files before it opens the main window: empty placeholders.
mkdir -p "$app/BaseDeDatos" && touch "$app/BaseDeDatos/BaseDeDatos.accdb" "$app/BaseDeDatos/BaseDeDatos.Inventarios.accdb"
export FPSIM_DIR="$app/printer"
echo "FP Manager folder: $app (printer journal: $FPSIM_DIR/journal.txt)"
cd "$app" && xvfb-run -a mono App.exe -boot
