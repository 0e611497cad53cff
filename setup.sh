#!/usr/bin/env bash
# 準備: Mono、MariaDB、Xvfb、日本語フォントを入れ、MariaDB を起動し、DB と利用者を作ってスキーマを読み込む。
set -euo pipefail
cd "$(dirname "$0")"
PACKAGES="mono-complete mariadb-server xvfb fonts-ipafont-gothic"
if ! dpkg -s $PACKAGES >/dev/null 2>&1; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y $PACKAGES
fi
service mariadb start
mysql -e "CREATE DATABASE IF NOT EXISTS mate;
  CREATE USER IF NOT EXISTS 'mate'@'localhost' IDENTIFIED BY 'mate';
  GRANT ALL ON mate.* TO 'mate'@'localhost';"
mysql mate < src/schema.sql
