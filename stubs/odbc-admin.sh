#!/bin/bash
# STAND-IN for the Windows ODBC administrator: lists unixODBC's user DSNs (~/.odbc.ini) under HKCU and its
# system DSNs (/etc/odbc.ini) under HKLM "Software\ODBC\ODBC.INI\ODBC Data Sources" of Mono's registry
# (name = driver), and always leaves both keys there.
key="software/odbc/odbc.ini/odbc data sources"
list() {
  mkdir -p "$2/$key"
  { echo "<values>"
    [ -f "$1" ] && awk -F' *= *' '/^\[/ { dsn = substr($0, 2, index($0, "]") - 2); next }
      tolower($1) == "driver" && dsn != "ODBC" && dsn != "ODBC Data Sources" { printf "<value name=\"%s\" type=\"string\">%s</value>\n", dsn, $2 }' "$1"
    echo "</values>"; } > "$2/$key/values.xml"
}
list "$HOME/.odbc.ini" "$HOME/.mono/registry/CurrentUser"
list /etc/odbc.ini /etc/mono/registry/LocalMachine
