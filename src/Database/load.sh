#!/usr/bin/env bash
# Creates the program's databases that the SQL Server replacement lacks and runs the schema
# scripts in this folder through it: Main.sql on <compcode>MAIN, Tran.sql on the year's TRAN
# database and on BACK, Rows.sql for the rows a new installation starts with and Rights.sql for
# the first user's rights. The names come from the program's settings (src/jewellers.txt,
# src/YEAR.TXT) or the same defaults.
# Running it again does no harm. Server, user and password: SQLSERVER (default 127.0.0.1 and
# the port of stubs/SqlServer/start.sh, OBVITO_SQL_PORT or 14330), SQLUSER (sa) and SQLPASS
# (OBVITO_SQL_PASSWORD or obvito).
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
dotnet build "$here/Loader/Loader.vbproj" -nologo -v q >/dev/null
MONO_IOMAP=all mono "$here/Loader/bin/Debug/net48/SchemaLoader.exe" "$here" "$here/.." \
  "${SQLSERVER:-127.0.0.1,${OBVITO_SQL_PORT:-14330}}" "${SQLUSER:-sa}" "${SQLPASS:-${OBVITO_SQL_PASSWORD:-obvito}}"
