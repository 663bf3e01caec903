#!/bin/bash
# Starts the setup program (001) under Xvfb, as installed in a fresh folder next to an older TotalAppHF.exe,
# against the loopback stand-in of its update server (stubs/UpdateServer) serving a newer TotalAppHF.exe.
# Build first: dotnet build 001_TotalAppHFSetup/src/TotalAppHFSetup.vbproj && dotnet build stubs/UpdateServer/UpdateServer.csproj
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
# Windows time-zone ids resolve through TZDIR.
. stubs/tzdir.sh
app="$(mktemp -d)"; files="$(mktemp -d)"
cp -r 001_TotalAppHFSetup/src/bin/Debug/net48/. "$app/"
echo "installed TotalAppHF.exe (placeholder)" > "$app/TotalAppHF.exe"; touch -d "2020-01-01" "$app/TotalAppHF.exe"
echo "newer TotalAppHF.exe on the update server (placeholder)" > "$files/TotalAppHF.exe"
port=18461
sed -i -e "s#key=\"infoURL_HF\" value=\"[^\"]*\"#key=\"infoURL_HF\" value=\"http://127.0.0.1:$port/actualizador/info.json\"#" \
       -e "s#key=\"urlDirectorio\" value=\"[^\"]*\"#key=\"urlDirectorio\" value=\"http://127.0.0.1:$port/Instalador/\"#" \
       "$app/TotalAppHFSetup.exe.config"
mono stubs/UpdateServer/bin/Debug/net48/UpdateServer.exe "$files" "http://127.0.0.1:$port/" & server=$!
trap 'kill $server' EXIT
echo "Setup program folder: $app"
xvfb-run -a mono "$app/TotalAppHFSetup.exe"
