#!/usr/bin/env bash
# Builds the program, starts the SQL Server stand-in on 127.0.0.1:14330 and starts Servicios
# under Mono. The built executable's time is recorded as the system's update date, as
# publishing a new version does. SERVICIOS_PUERTO and SERVICIOS_DB choose another port and
# database file.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Servicios.sln -nologo -v quiet
export LANG=${LANG_SERVICIOS:-es_ES.UTF-8} MONO_IOMAP=all
exe=Servicios/src/bin/Debug/Servicios.exe
puerto=${SERVICIOS_PUERTO:-14330}
db=${SERVICIOS_DB:-$HOME/.servicios/Servicios.db}
mkdir -p "$(dirname "$db")"
sed -i "s/127.0.0.1,[0-9]*;/127.0.0.1,$puerto;/" "$(dirname "$exe")/ElriVo.xml"
fecha=$(date -r "$exe" '+%Y-%m-%d %H:%M:%S')
dotnet stubs/SqlServer/bin/Debug/SqlServer.dll "$puerto" "$db" Servicios/db/Servicios.sql \
  "UPDATE SISTEMAS SET FECHAACTUALIZACION = '$fecha' WHERE DESSISTEMAS = 'TALLER'" &
servidor=$!
trap 'kill $servidor' EXIT
until (exec 3<>/dev/tcp/127.0.0.1/$puerto) 2>/dev/null; do sleep 0.2; done
mono "$exe"
