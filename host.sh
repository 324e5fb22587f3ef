#!/bin/bash
# The web host: nginx on 127.0.0.1:80 hands every request to fastcgi-mono-server4 on 127.0.0.1:9000,
# which serves part 002 and the stand-ins as ASP.NET applications.
# Usage: bash host.sh start | stop
root=$(cd "$(dirname "$0")" && pwd)
run=/tmp/webhost
apps=/SimplestWseServiceVB:$root/002_SimplestWseServiceVB/src,/EncryptWseSvcVB:$root/stubs/EncryptWseSvcVB,/gp:$root/stubs/GeoPhone,/MapPoint:$root/stubs/MapPoint
case "$1" in
start)
  mkdir -p $run; nginx -s quit 2>/dev/null || true
  cat > $run/nginx.conf <<CONF
pid $run/nginx.pid;
error_log $run/error.log;
events {}
http {
  access_log off;
  server {
    listen 127.0.0.1:80;
    root $root;
    location / {
      fastcgi_pass 127.0.0.1:9000;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
    }
  }
}
CONF
  fastcgi-mono-server4 /applications=$apps /socket=tcp:127.0.0.1:9000 > $run/fastcgi.log 2>&1 &
  echo $! > $run/fastcgi.pid
  nginx -c $run/nginx.conf
  for i in $(seq 60); do
    curl -sf -o /dev/null http://localhost/SimplestWseServiceVB/Service1.asmx && exit 0
    sleep 1
  done
  echo "web host did not answer" >&2; exit 1 ;;
stop)
  [ -f $run/nginx.pid ] && nginx -c $run/nginx.conf -s stop
  [ -f $run/fastcgi.pid ] && kill $(cat $run/fastcgi.pid) 2>/dev/null
  rm -f $run/fastcgi.pid; exit 0 ;;
*) echo "usage: $0 start|stop" >&2; exit 2 ;;
esac
