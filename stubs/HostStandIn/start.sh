#!/usr/bin/env bash
# Local stand-in for the web hosts (NetSuite, Xero, MYOB, Magento 1/2, Splynx, WooCommerce, Shopify,
# Slack/Teams, the update check, SMTP): builds it if needed, starts it in the background under Mono
# and waits until it answers. Ports on 127.0.0.1: 8085 (path-routed hosts), 8080 (MYOB local route),
# 2525 (SMTP). Data folder: $HOSTSTANDIN_DATA (default stubs/HostStandIn/data). Stop: kill "$(cat <data>/pid)".
set -e
here="$(cd "$(dirname "$0")" && pwd)"
export HOSTSTANDIN_DATA="${HOSTSTANDIN_DATA:-$here/data}"
port="${HOSTSTANDIN_PORT:-8085}"
mkdir -p "$HOSTSTANDIN_DATA"
if curl -fs "http://127.0.0.1:$port/" >/dev/null 2>&1; then echo "HostStandIn already answers on $port"; exit 0; fi
exe="$here/bin/Debug/HostStandIn.exe"
if [ ! -f "$exe" ] || [ -n "$(find "$here" -name '*.vb' -newer "$exe" -o -name '*.vbproj' -newer "$exe")" ]; then
  dotnet build "$here/HostStandIn.vbproj" -nologo -v q >/dev/null
fi
nohup mono "$exe" >"$HOSTSTANDIN_DATA/hoststandin.log" 2>&1 &
echo $! >"$HOSTSTANDIN_DATA/pid"
for _ in $(seq 1 60); do
  if curl -fs "http://127.0.0.1:$port/" >/dev/null 2>&1; then echo "HostStandIn answers on 127.0.0.1:$port (pid $(cat "$HOSTSTANDIN_DATA/pid"))"; exit 0; fi
  sleep 0.5
done
echo "HostStandIn did not start; see $HOSTSTANDIN_DATA/hoststandin.log" >&2
exit 1
