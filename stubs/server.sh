#!/bin/bash
# Stand-in for SQL Server: starts this machine's MariaDB if it is not running, and creates what the
# program names on it: pubs (with stores), pubs2, and msdb's package table with Form1's login.
set -e
if ! mysqladmin ping >/dev/null 2>&1; then
    service mariadb start >/dev/null
fi
mysql <<'SQL'
CREATE DATABASE IF NOT EXISTS pubs;
CREATE TABLE IF NOT EXISTS pubs.stores (stor_id CHAR(4) PRIMARY KEY, stor_name VARCHAR(40), city VARCHAR(20), state CHAR(2));
CREATE DATABASE IF NOT EXISTS pubs2;
CREATE DATABASE IF NOT EXISTS msdb;
CREATE TABLE IF NOT EXISTS msdb.sysdtspackages (name VARCHAR(128) PRIMARY KEY, packagedata TEXT NOT NULL);
CREATE USER IF NOT EXISTS 'UserName'@'%' IDENTIFIED BY 'Password';
GRANT SELECT ON msdb.sysdtspackages TO 'UserName'@'%';
SQL
