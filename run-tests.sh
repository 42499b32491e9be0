#!/usr/bin/env bash
# Installs what this machine lacks (Debian packages), starts MariaDB, creates the project's user,
# loads the schema, builds everything and runs the tests under Xvfb and Mono. Run as root.
set -euo pipefail
cd "$(dirname "$0")"

missing=""
for package in mono-complete mariadb-server xvfb xauth; do
  dpkg -s "$package" >/dev/null 2>&1 || missing="$missing $package"
done
if [ -n "$missing" ]; then
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q $missing
fi

if ! mariadb-admin ping >/dev/null 2>&1; then
  service mariadb start || { mkdir -p /run/mysqld; chown mysql /run/mysqld; (mysqld_safe >/dev/null 2>&1 &); }
  for _ in $(seq 60); do mariadb-admin ping >/dev/null 2>&1 && break; sleep 1; done
fi
mariadb < src/schema.sql
mariadb -e "CREATE USER IF NOT EXISTS 'rel_user'@'localhost' IDENTIFIED BY 'rel_pass';
  GRANT ALL ON rede.* TO 'rel_user'@'localhost'; GRANT ALL ON almox.* TO 'rel_user'@'localhost';
  GRANT ALL ON vida.* TO 'rel_user'@'localhost';"

dotnet build FalconRel.slnx -nologo -v quiet
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
MONO_IOMAP=all xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Debug/net48/FalconRel.Tests.dll -parallel none -noshadow
