#!/bin/bash
# Starts the fiscal spooler (009) under Xvfb, installed in a fresh folder with what it needs from stubs/: the connection
# file CNXEvrara.UDL naming the SQLite stand-in of the ERP database (erp.db, made from stubs/ErpDatabase/erp_schema.sql,
# with the company rows SACONF that the config load and the licence data read, a branch, an active station and a
# printed document of it, which the settings' Guardar reads), the simulated fiscal printer (FPSIM_DIR: its state,
# Z store and journal) and the native printer stand-ins (mapped by MiveZa.exe.config). No settings are saved in the
# folder, so the first start opens the settings dialog.
# Given the folder of an earlier start (bash 009_MiveZa/start.sh <folder>), it starts the program there again, on the
# settings saved in it.
# Build first: dotnet build 009_MiveZa/src/MiveZa.vbproj
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
# Windows time-zone ids resolve through TZDIR.
. stubs/tzdir.sh
app="$1"
if [ -z "$app" ]; then
  app="$(mktemp -d)"
  cp -r 009_MiveZa/src/bin/Debug/net48/. "$app/"
  printf '[oledb]\r\n; Everything after this line is an OLE DB initstring\r\nProvider=SQLite;Data Source=erp.db;Initial Catalog=ERP\r\n' > "$app/CNXEvrara.UDL"
  sqlite3 "$app/erp.db" < stubs/ErpDatabase/erp_schema.sql
  sqlite3 "$app/erp.db" "INSERT INTO SACONF (CodSucu, Descrip, idVersion, idFiscal) VALUES ('EXEDFS','EMPRESA',70000,'J000000001'),
      ('Configuracion','EMPRESA',70000,'J000000001');
    INSERT INTO SASUCURSAL (CodSucu, Descrip) VALUES ('00001','PRINCIPAL');
    INSERT INTO APPSALTO (APP, LETRA, Codigo, \"Estación\", Act) VALUES ('SP','A','001','CAJA 1',1);
    INSERT INTO SAFACT (CodSucu, TipoFac, NumeroD, OrdenZ, codmodel) VALUES ('00001','A','1','PRINT','001');"
fi
export FPSIM_DIR="$app/printer"
echo "Spooler folder: $app (printer journal: $FPSIM_DIR/journal.txt)"
cd "$app" && xvfb-run -a mono MiveZa.exe
