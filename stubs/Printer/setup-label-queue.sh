#!/usr/bin/env bash
# Stand-in for a label printer (a device): makes the raw CUPS queue "labelq" on this machine,
# whose jobs are appended to /tmp/labelq.out. Needs root; installs CUPS when missing.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
if ! command -v cupsd >/dev/null 2>&1 || ! command -v lp >/dev/null 2>&1; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq cups cups-bsd >/dev/null
fi
grep -q '^FileDevice Yes' /etc/cups/cups-files.conf || echo 'FileDevice Yes' >> /etc/cups/cups-files.conf
install -m 0700 "$here/labelfile" /usr/lib/cups/backend/labelfile
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 1 20); do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
touch /tmp/labelq.out; chmod 666 /tmp/labelq.out
lpadmin -p labelq -E -v labelfile:/tmp/labelq.out -m raw
echo "label printer queue: labelq -> /tmp/labelq.out"
