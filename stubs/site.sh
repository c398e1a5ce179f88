#!/bin/sh
# Stand-in for the program's web site: serves a folder (stubs/site/ unless one is given) on this
# machine's loopback, at the address of the WebSite setting (port 8765 unless one is given).
# Usage: stubs/site.sh [folder] [port]
exec python3 -m http.server --bind 127.0.0.1 --directory "${1:-$(dirname "$0")/site}" "${2:-8765}"
