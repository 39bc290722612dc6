#!/bin/bash
# Prepares this machine to build, test and run the program (as root): Debian's packages, MariaDB
# with the program's database user, the stand-in point-of-sale databases of stubs/, and the
# stand-in crystl32.ocx in the system folder (under Mono, the root of the file system).
set -euo pipefail
cd "$(dirname "$0")"
export DEBIAN_FRONTEND=noninteractive
paquetes="mono-runtime mono-devel libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil xvfb xauth unixodbc odbc-mariadb mariadb-server"
if ! dpkg -s $paquetes >/dev/null 2>&1; then
  apt-get update
  apt-get install -y $paquetes
fi
service mariadb start
mysql -e "CREATE USER IF NOT EXISTS 'bolsos'@'localhost' IDENTIFIED BY 'bolsos'; GRANT ALL ON *.* TO 'bolsos'@'localhost';"
mysql < stubs/puntodeventa.sql
# The program asks for the driver "MariaDB Unicode"; Debian's odbc-mariadb registers it so.
odbcinst -q -d -n "MariaDB Unicode" >/dev/null
dotnet build stubs/crystl32/crystl32.vbproj -o stubs/crystl32/bin/salida -v q -nologo
cp stubs/crystl32/bin/salida/crystl32.dll /crystl32.ocx
