#!/usr/bin/env bash
# Stand-in setup: MariaDB plays the database that the SQL Server stand-in (stubs/SqlServer) hands
# every procedure call on to. Installs and starts mariadb-server when needed, then (re)creates the
# database BObveDex, its user bobvedex on localhost, and loads src/Sql/BObveDex.sql.
set -euo pipefail
cd "$(dirname "$0")/.."
if ! command -v mariadbd >/dev/null 2>&1; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server >/dev/null
fi
if ! mariadb-admin ping --silent >/dev/null 2>&1; then
    service mariadb start
fi
mariadb <<'SQL'
DROP DATABASE IF EXISTS BObveDex;
CREATE DATABASE BObveDex CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'bobvedex'@'localhost' IDENTIFIED BY 'bobvedex';
GRANT ALL PRIVILEGES ON BObveDex.* TO 'bobvedex'@'localhost';
SQL
mariadb BObveDex < src/Sql/BObveDex.sql
echo "MariaDB: base de datos BObveDex lista."
