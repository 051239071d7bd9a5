#!/usr/bin/env bash
# Builds and starts the program under Mono, with the database stand-in (stubs/SqlServer) and
# PostgreSQL started for it; without a display it runs in a virtual one (Xvfb).
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build HotelManagement.slnx -nologo -v q -clp:ErrorsOnly || exit 1
run=(mono HotelMain/bin/Debug/net48/HotelMain.exe)
[ -n "${DISPLAY:-}" ] || run=(xvfb-run -a -s "-screen 0 1280x800x24" "${run[@]}")
HOTEL_PG_DATA=${HOTEL_PG_DATA:-/var/tmp/hotel-management-db} bash database/with-database.sh HotelMain/bin/Debug/net48/BHM05.INI "${run[@]}"
