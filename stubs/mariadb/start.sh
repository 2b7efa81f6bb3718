#!/bin/sh
# Stand-in for the plant's local MySQL server and for the cloud MySQL server (cloud-db.example),
# which is not to be had here: starts MariaDB on 127.0.0.1:3306 if it is not running, loads
# 003_SQLImporter/schema.sql into a fresh server, and points cloud-db.example and www.google.com
# (SQLImporter's internet check) at 127.0.0.1 in /etc/hosts, so this one server stands in for both.
set -e
schema="$(cd "$(dirname "$0")/../.." && pwd)/003_SQLImporter/schema.sql"
data=/tmp/backend-mariadb
sock=$data/mysqld.sock
for name in cloud-db.example www.google.com; do
    grep -q "[[:space:]]$name\$" /etc/hosts || echo "127.0.0.1 $name" >> /etc/hosts
done
mariadb-admin --socket=$sock ping >/dev/null 2>&1 && exit 0
fresh=no
if [ ! -d $data/mysql ]; then
    mariadb-install-db --user=root --datadir=$data >/dev/null 2>&1
    fresh=yes
fi
mariadbd --user=root --datadir=$data --socket=$sock --port=3306 --bind-address=127.0.0.1 \
    --lower-case-table-names=1 >$data/server.log 2>&1 &
for i in $(seq 60); do
    mariadb-admin --socket=$sock ping >/dev/null 2>&1 && break
    sleep 0.5
done
if [ $fresh = yes ]; then
    # mariadb-install-db makes anonymous users, which would shadow the named accounts on localhost.
    mariadb --socket=$sock -e "DELETE FROM mysql.global_priv WHERE User = ''; FLUSH PRIVILEGES;"
    mariadb --socket=$sock < "$schema"
fi
