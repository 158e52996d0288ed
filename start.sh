#!/usr/bin/env bash
# Starts the data server's and the web services' stand-ins on 127.0.0.1, then the program
# pointed at them.
# The stand-ins stop when the program does. Build first with: bash build.sh
# Settings: ALVERA_RUN (folder for the database, the server's files and the configuration;
# default ./run) and ALVERA_PORT (default 19999).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
run=${ALVERA_RUN:-$PWD/run}; port=${ALVERA_PORT:-19999}
export XDG_CONFIG_HOME=$run/config
mkdir -p "$XDG_CONFIG_HOME/Recruitstudio" "$run/files"
cat > "$XDG_CONFIG_HOME/Recruitstudio/RSConfiguration.xml" <<XML
<RSConfiguration><Connections><Name>Local</Name><Connection>127.0.0.1</Connection><Protocol>tcp</Protocol><ChannelNo>$port</ChannelNo></Connections><RSAddIns><Name>TempStaff2</Name></RSAddIns></RSConfiguration>
XML
mono stubs/GarteLixServer/bin/Debug/net48/GarteLixServer.exe -port "$port" -db "$run/alvera.db" -files "$run/files" -parent $$ &
# the outside web services' stand-ins, on the ports the first data and app.config name
out=$run/services; mkdir -p "$out/dotdigital"
svc() { mono "stubs/$1/bin/Debug/net48/$1.exe" "${@:2}" & }
svc PostcodeService -port 5101
svc SmsGateway -port 5102 -out "$out/sms.txt"
svc SendGridApi -port 5103 -out "$out/mail.jsonl"
svc WebsiteVacancies -port 5104 -data "$out/vacancies.xml" -password webpass
svc JobBoard -port 5105 -token exectoken -out "$out/jobs.jsonl"
svc DotDigitalApi -port 5106 -out "$out/dotdigital"
svc PhoneDialler -port 5107 -out "$out/calls.txt"
# the portal's users (add an operative's contact id there to send their bookings)
[[ -f $out/tsp-users.json ]] || cp stubs/TimeSheetPortal/bin/Debug/net48/users.json "$out/tsp-users.json"
svc TimeSheetPortal -port 5108 -out "$out/tsp.jsonl" -users "$out/tsp-users.json"
svc EShotApi -port 5109 -token eshotkey -out "$out/eshot.jsonl"
# the web browser's stand-in, started as msedge.exe: records each URL it is asked to open
export PATH=$PWD/stubs/msedge:$PATH BROWSER_OUTPUT=$out/browser.txt
# the SMTP server the first data's Services row names (127.0.0.1, port 25, so root only): Debian's
# python3-aiosmtpd keeps each mail in the Maildir $out/mail
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox "$out/mail" &
sleep 2
trap 'kill $(jobs -p) 2>/dev/null' EXIT
mono AlveRa/bin/Debug/net48/AlveRa.exe
