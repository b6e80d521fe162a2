#!/bin/bash
# Installs what CyviVan needs on Debian (Mono with Windows Forms, DataVisualization and
# Mono.Data.Sqlite, Xvfb, MariaDB, the mail server and the programs behind the stand-ins) and
# starts the local services: MariaDB with the account cyvivan/cyvivan on 127.0.0.1:3306.
set -e
export DEBIAN_FRONTEND=noninteractive
PKGS="mono-devel libmono-system-windows-forms4.0-cil libmono-system-windows-forms-datavisualization4.0a-cil
  libmono-sqlite4.0-cil libsqlite3-0 sqlite3 xvfb xauth mariadb-server python3-aiosmtpd x11-apps gucharmap imagemagick"
if ! dpkg -s $PKGS >/dev/null 2>&1; then
  apt-get update -qq
  apt-get install -y -qq $PKGS >/dev/null
fi
if ! mysqladmin ping >/dev/null 2>&1; then
  service mariadb start >/dev/null
fi
mysql -e "CREATE USER IF NOT EXISTS 'cyvivan'@'127.0.0.1' IDENTIFIED BY 'cyvivan';
  CREATE USER IF NOT EXISTS 'cyvivan'@'localhost' IDENTIFIED BY 'cyvivan';
  GRANT ALL ON *.* TO 'cyvivan'@'127.0.0.1'; GRANT ALL ON *.* TO 'cyvivan'@'localhost';"
# The program's server tables have NOT NULL columns without defaults (DBMySQLTableColDef) and its new
# records leave some of them out: it expects the server's non-strict mode of its time.
mysql -e "SET GLOBAL sql_mode='ERROR_FOR_DIVISION_BY_ZERO,NO_AUTO_CREATE_USER,NO_ENGINE_SUBSTITUTION'"
