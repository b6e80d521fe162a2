#!/bin/bash
# Installs what CyviVan needs on Debian (Mono with Windows Forms, DataVisualization and
# Mono.Data.Sqlite, Xvfb, MariaDB, the mail server and the programs behind the stand-ins) and
# starts the local services: MariaDB with the account cyvivan/cyvivan on 127.0.0.1:3306, and CUPS
# with the default printer PDF (cups-pdf writes the printed pages to ~/PDF).
set -e
export DEBIAN_FRONTEND=noninteractive
PKGS="mono-devel libmono-system-windows-forms4.0-cil
  libmono-sqlite4.0-cil libsqlite3-0 sqlite3 xvfb xauth mariadb-server python3-aiosmtpd x11-apps gucharmap xdg-utils imagemagick
  cups printer-driver-cups-pdf locales"
if ! dpkg -s $PKGS >/dev/null 2>&1; then
  apt-get update -qq
  apt-get install -y -qq $PKGS >/dev/null
fi
if ! locale -a | grep -q de_DE.utf8; then
  sed -i 's/^# *de_DE.UTF-8/de_DE.UTF-8/' /etc/locale.gen && locale-gen >/dev/null
fi
if ! mysqladmin ping >/dev/null 2>&1; then
  rm -f /run/mysqld/mysqld.pid  # left by a server that was killed: mysqld_safe would not start
  service mariadb start >/dev/null
fi
mysql -e "CREATE USER IF NOT EXISTS 'cyvivan'@'127.0.0.1' IDENTIFIED BY 'cyvivan';
  CREATE USER IF NOT EXISTS 'cyvivan'@'localhost' IDENTIFIED BY 'cyvivan';
  GRANT ALL ON *.* TO 'cyvivan'@'127.0.0.1'; GRANT ALL ON *.* TO 'cyvivan'@'localhost';"
# The program's server tables have NOT NULL columns without defaults (DBMySQLTableColDef) and its new
# records leave some of them out: it expects the server's non-strict mode of its time.
mysql -e "SET GLOBAL sql_mode='ERROR_FOR_DIVISION_BY_ZERO,NO_AUTO_CREATE_USER,NO_ENGINE_SUBSTITUTION'"
if ! LC_ALL=C lpstat -r 2>/dev/null | grep -q "is running"; then
  service cups start >/dev/null
fi
if ! lpstat -p PDF >/dev/null 2>&1; then
  lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
  lpadmin -d PDF
fi
