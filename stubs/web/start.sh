#!/usr/bin/env bash
# Starts the stand-ins for Fennedex's remote web services (not the services' own code), as root; safe to run twice:
# - host names rdv-sync.example and db.example -> 127.0.0.1 (/etc/hosts, added once)
# - a local test authority and a certificate for those names, trusted by the system and by Mono (made once)
# - MariaDB on 127.0.0.1:3306 with TLS, and fresh databases, tables and users from web.sql (reset at each start)
# - server.py: HTTPS on 127.0.0.1:443 for /rdvapi/check and /cashapi/sync
# Needs Debian packages: mariadb-server python3-pymysql openssl ca-certificates ca-certificates-mono
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
certs=/etc/fennedex-web

grep -q ' rdv-sync.example db.example$' /etc/hosts || echo '127.0.0.1 rdv-sync.example db.example' >> /etc/hosts

if [ ! -f $certs/server.crt ]; then
  mkdir -p $certs && cd $certs
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj '/CN=Fennedex test CA' -keyout ca.key -out ca.crt \
    -addext 'basicConstraints=critical,CA:TRUE' -addext 'keyUsage=critical,keyCertSign,cRLSign' 2>/dev/null
  openssl req -newkey rsa:2048 -nodes -subj '/CN=rdv-sync.example' -keyout server.key -out server.csr 2>/dev/null
  printf 'subjectAltName=DNS:rdv-sync.example,DNS:db.example\nextendedKeyUsage=serverAuth\n' > server.ext
  openssl x509 -req -in server.csr -CA ca.crt -CAkey ca.key -CAcreateserial -days 825 -extfile server.ext -out server.crt 2>/dev/null
  chgrp mysql server.key && chmod 640 server.key
  cp ca.crt /usr/local/share/ca-certificates/fennedex-test-ca.crt
  update-ca-certificates >/dev/null
  cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
  cd "$here"
fi

printf '[mysqld]\nssl_ca=%s/ca.crt\nssl_cert=%s/server.crt\nssl_key=%s/server.key\n' $certs $certs $certs \
  > /etc/mysql/mariadb.conf.d/99-fennedex-web.cnf
if ! mariadb-admin ping >/dev/null 2>&1; then
  service mariadb start >/dev/null
elif [ "$(mariadb -N -e "SELECT @@have_ssl")" != YES ]; then
  service mariadb restart >/dev/null
fi
mariadb < "$here/web.sql"

if ! curl -s -o /dev/null https://rdv-sync.example/; then   # stop it with: kill $(cat /run/fennedex-web.pid)
  nohup /usr/bin/python3 "$here/server.py" $certs >/var/log/fennedex-web.log 2>&1 &
  echo $! > /run/fennedex-web.pid
  for i in $(seq 50); do curl -s -o /dev/null https://rdv-sync.example/ && break; sleep 0.2; done
fi
echo "web stand-ins up: MariaDB 127.0.0.1:3306 (TLS), https://rdv-sync.example (log /var/log/fennedex-web.log)"
