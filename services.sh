#!/bin/bash
# Starts, as root, what Nagster works against here: PostgreSQL with the sample database
# (db/nagster_sample.sql) and a local SMTP server on localhost:2525 (Debian's python3-aiosmtpd),
# which prints every message it receives into $NAGSTER_SMTP_LOG (default /tmp/nagster-smtp.log).
here=$(cd "$(dirname "$0")" && pwd)
log="${NAGSTER_SMTP_LOG:-/tmp/nagster-smtp.log}"
pg_ctlcluster 15 main start 2>/dev/null || pg_ctlcluster 15 main status >/dev/null || exit 1
su postgres -c "psql -q -v ON_ERROR_STOP=1 -f '$here/db/nagster_sample.sql'" </dev/null || exit 1
if ! (echo > /dev/tcp/127.0.0.1/2525) 2>/dev/null; then
  nohup /usr/bin/python3 -u -m aiosmtpd -n -l localhost:2525 -c aiosmtpd.handlers.Debugging >>"$log" 2>&1 </dev/null &
  sleep 2
fi
echo "PostgreSQL and the SMTP server (localhost:2525, log $log) are running."
