# Brings up the stand-ins for the hosts this machine lacks, and exports what the programs need.
# Source it from the repository root: . stubs/hosts.sh   (after the build, which makes bin/stubs)
# - X display (Xvfb :99) for Windows Forms and Application.DoEvents
# - GSM modem: socat pseudo-terminal pair, /dev/ttyACM0 <-> bin/stubs/modem.pty, answered by Modem.exe;
#   an SMS "arrives" when a PDU line is appended to $MODEM_SPOOL
# - billing database: MariaDB on 127.0.0.1:3306, database billing, user tickets / tickets (stubs/billing.sql)
# - SMS gateway and billing API: WebHost.exe on 127.0.0.1:8088 (gateway through http_proxy);
#   gateway account mobile / mobile123, senders evtelor|Tickets; API account api / apipass; log $GATEWAY_LOG
ROOT=$(pwd)
RUN=$ROOT/bin/stubs
export MONO_IOMAP=all MONO_CONFIG=$ROOT/stubs/mono.config
export http_proxy=http://127.0.0.1:8088 no_proxy=127.0.0.1,localhost
export MODEM_SPOOL=$RUN/spool.txt GATEWAY_LOG=$RUN/gateway.log
if [ -z "$DISPLAY" ]; then
  export DISPLAY=:99
  pgrep -f "Xvfb :99" >/dev/null || { Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 & sleep 1; }
fi
if ! pgrep -f "Modem.exe" >/dev/null; then
  socat pty,raw,echo=0,link=/dev/ttyACM0 pty,raw,echo=0,link=$RUN/modem.pty >/dev/null 2>&1 &
  sleep 1
  mono $RUN/Modem.exe $RUN/modem.pty $MODEM_SPOOL >$RUN/modem.log 2>&1 &
fi
if ! mysqladmin ping -h127.0.0.1 -utickets -ptickets >/dev/null 2>&1; then
  service mariadb start >/dev/null 2>&1 || (mysqld_safe >/dev/null 2>&1 &)
  for i in $(seq 30); do mysqladmin ping >/dev/null 2>&1 && break; sleep 1; done
fi
mysql -e "select 1 from billing.tblconfiguration" >/dev/null 2>&1 || mysql < $ROOT/stubs/billing.sql
if ! pgrep -f "WebHost.exe" >/dev/null; then
  mono $RUN/WebHost.exe 8088 mobile mobile123 "evtelor|Tickets" api apipass \
    "server=127.0.0.1;port=3306;database=billing;user id=tickets;password=tickets;charset=utf8" $GATEWAY_LOG >$RUN/webhost.log 2>&1 &
  sleep 1
fi
