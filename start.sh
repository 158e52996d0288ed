#!/usr/bin/env bash
# Starts the data server's stand-in on 127.0.0.1, then the program pointed at it.
# The stand-in stops when the program does. Build first with: bash build.sh
# Settings: ALVERA_RUN (folder for the database, the server's files and the configuration;
# default ./run) and ALVERA_PORT (default 19999).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
run=${ALVERA_RUN:-$PWD/run}; port=${ALVERA_PORT:-19999}
export XDG_CONFIG_HOME=$run/config
mkdir -p "$XDG_CONFIG_HOME/Recruitstudio" "$run/files"
cat > "$XDG_CONFIG_HOME/Recruitstudio/RSConfiguration.xml" <<XML
<RSConfiguration><Connections><Name>Local</Name><Connection>127.0.0.1</Connection><Protocol>tcp</Protocol><ChannelNo>$port</ChannelNo></Connections></RSConfiguration>
XML
mono stubs/GarteLixServer/bin/Debug/net48/GarteLixServer.exe -port "$port" -db "$run/alvera.db" -files "$run/files" -parent $$ &
sleep 2
exec mono 005_AlveRa/src/bin/Debug/net48/AlveRa.exe
