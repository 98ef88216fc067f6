#!/bin/bash
# Builds and registers the stand-in text driver (csvodbc.c), then lists the DSNs in Mono's registry (odbc-admin.sh).
set -e
cd "$(dirname "$0")"
gcc -O2 -shared -fPIC -o /usr/local/lib/libcsvodbc.so csvodbc.c
printf '[Microsoft Text Driver (*.txt; *.csv)]\nDescription=CSV text files (stand-in)\nDriver=/usr/local/lib/libcsvodbc.so\n' > /tmp/csvodbc.ini
odbcinst -i -d -r < /tmp/csvodbc.ini
bash odbc-admin.sh
