#!/bin/bash
# Makes the CN=WSE2QuickStartServer certificate when it is missing, puts it into Mono's LocalMachine
# "My" store for part 005 and gives this stand-in its private key in App_Data/server.pfx. Keys are
# made here, never committed.
set -e
cd "$(dirname "$0")"
mkdir -p App_Data
# Whatever WSE2QuickStartServer certificate the store holds (another checkout's, say) goes first,
# so that part 005 finds the one this stand-in holds the key of.
for hash in $(certmgr -list -c -m My | grep -A3 "Subject Name: *CN=WSE2QuickStartServer" | sed -n 's/.*Unique Hash: *//p'); do
  certmgr -del -c -m My $hash > /dev/null
done
if [ ! -f App_Data/server.pfx ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=WSE2QuickStartServer -keyout App_Data/key.pem -out App_Data/cert.pem 2> /dev/null
  openssl pkcs12 -export -in App_Data/cert.pem -inkey App_Data/key.pem -out App_Data/server.pfx -passout pass: \
    -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1
  rm App_Data/key.pem App_Data/cert.pem
fi
openssl pkcs12 -in App_Data/server.pfx -passin pass: -nokeys | openssl x509 -outform der -out App_Data/server.cer
certmgr -add -c -m My App_Data/server.cer > /dev/null
