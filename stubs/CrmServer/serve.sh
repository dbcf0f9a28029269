# Sourced by test.sh and start.sh: starts the CRM server stand-in in the background, stops it when
# the script exits, and waits until it answers; the add-in reaches it through CRM_SERVER.
export CRM_SERVER="${CRM_SERVER:-127.0.0.1}"
mono stubs/CrmServer/bin/Debug/net48/CrmServer.exe &
server=$!
trap "kill $server" EXIT
for i in $(seq 50); do
    (echo > /dev/tcp/127.0.0.1/80) 2>/dev/null && break
    sleep 0.2
done
