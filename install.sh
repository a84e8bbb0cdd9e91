#!/bin/bash
# Installs what the build, the tests and the start need and the machine lacks: Mono for Windows
# Forms and data, an X server with a window manager, and PostgreSQL.
set -e
need=""
for p in mono-devel libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil xvfb xauth openbox postgresql; do
    dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
