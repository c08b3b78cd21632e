#!/usr/bin/env bash
# Local FTP host for the shops' image and file uploads: Debian's python3-pyftpdlib in the background on
# 127.0.0.1:${FTP_PORT:-2121}, user backend / backend with write access, files under $FTP_ROOT (default
# stubs/ftp/data). Safe to run again. Stop: kill "$(cat <root>/../ftp.pid)".
set -e
here="$(cd "$(dirname "$0")" && pwd)"
port="${FTP_PORT:-2121}"
root="${FTP_ROOT:-$here/data}"
mkdir -p "$root"
if (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; then echo "FTP already answers on $port"; exit 0; fi
nohup /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p "$port" -d "$root" -u backend -P backend -w >"$root/../ftp.log" 2>&1 &
echo $! >"$root/../ftp.pid"
for _ in $(seq 1 40); do
  if (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; then echo "FTP answers on 127.0.0.1:$port (pid $(cat "$root/../ftp.pid"))"; exit 0; fi
  sleep 0.25
done
echo "FTP did not start; see $root/../ftp.log" >&2
exit 1
