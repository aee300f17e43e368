#!/bin/bash
# Stand-in for the ElriNor server: sets up HTTPS for Mono's HttpListener and starts the server.
#   bash stubs/Server/start-server.sh [PORT]          make the certificates if missing, then run
#   bash stubs/Server/start-server.sh --certs [PORT]  only make the certificates
# The first time, it makes a CA and a "localhost" leaf signed by it (openssl), trusts the CA for
# this user (cert-sync --user), and puts the leaf where Mono's HttpListener looks for the port:
# $HOME/.config/.mono/httplistener/PORT.cer and PORT.pvk.
# Mono's HttpListener can't load about one leaf key in thirty; each such key has a private number
# shorter than full length (most such keys fail; no full-length key did). A leaf with a
# short number, new or kept from an earlier start, is made again, with a new key, until none is short.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
certs_only=0
if [ "$1" = "--certs" ]; then certs_only=1; shift; fi
port="${1:-8443}"
state="$HOME/.config/elrinor-standin"
listener="$HOME/.config/.mono/httplistener"
mkdir -p "$state" "$listener"
full_key() {
    openssl rsa -in "$1" -traditional -outform DER 2>/dev/null | openssl asn1parse -inform DER |
        awk -F: 'NR == 3 { n = length($NF) } NR >= 5 && length($NF) != (NR == 5 ? n : n / 2) { short = 1 } END { exit short }'
}
# Two processes (the two test projects) may set up for the first time together: one at a time.
exec 9>"$state/.lock"
flock 9

if [ ! -f "$state/ca.pem" ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=ElriNor Stand-in CA" \
        -keyout "$state/ca.key" -out "$state/ca.pem" \
        -addext "basicConstraints=critical,CA:TRUE" -addext "keyUsage=critical,keyCertSign,cRLSign" 2>/dev/null
    rm -f "$state/leaf.pem"
fi
if [ ! -f "$state/trusted" ] || ! cmp -s "$state/trusted" "$state/ca.pem"; then
    cert-sync --user "$state/ca.pem" >/dev/null
    cp "$state/ca.pem" "$state/trusted"
fi
while [ ! -f "$state/leaf.pem" ] || ! full_key "$state/leaf.key"; do
    openssl req -newkey rsa:2048 -nodes -subj "/CN=localhost" -keyout "$state/leaf.key" -out "$state/leaf.csr" 2>/dev/null
    printf "subjectAltName=DNS:localhost\nbasicConstraints=CA:FALSE\nkeyUsage=digitalSignature,keyEncipherment\nextendedKeyUsage=serverAuth\n" > "$state/leaf.ext"
    openssl x509 -req -in "$state/leaf.csr" -CA "$state/ca.pem" -CAkey "$state/ca.key" -CAcreateserial \
        -days 825 -extfile "$state/leaf.ext" -out "$state/leaf.pem" 2>/dev/null
    openssl x509 -in "$state/leaf.pem" -outform DER -out "$state/leaf.cer"
    openssl rsa -in "$state/leaf.key" -outform PVK -pvk-none -out "$state/leaf.pvk" 2>/dev/null
done
if ! cmp -s "$state/leaf.cer" "$listener/$port.cer"; then
    cp "$state/leaf.cer" "$listener/$port.cer"
    cp "$state/leaf.pvk" "$listener/$port.pvk"
fi
flock -u 9
[ "$certs_only" = 1 ] && exit 0

# Run from stubs/Server (builds on first use) or from the build output, where the script is copied.
exe="$here/ElriNor.StandinServer.exe"
if [ ! -f "$exe" ]; then
    exe="$here/bin/Debug/net48/ElriNor.StandinServer.exe"
    [ -f "$exe" ] || dotnet build "$here/Server.csproj" >/dev/null
fi
export MONO_IOMAP=all
exec mono "$exe" "$port"
