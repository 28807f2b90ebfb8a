#!/bin/sh
# Builds libole32.so, the stand-in of ole32's CoCreateInstance that hands Mono's `new` of a document-engine class to
# the engine stand-in (Galtarix.Cascade.Engine), with the COM front of the capture host's stand-in, and installs it
# once, as a COM server is registered once:
#   stubs/ole32/install.sh          into /usr/local/lib, on the library path (then ldconfig; as root)
#   stubs/ole32/install.sh DIR      into DIR, for a start with LD_LIBRARY_PATH=DIR
# Needs gcc and Mono's headers (apt-get install -y gcc pkgconf libmono-2.0-dev). The new library replaces the old one
# in one step, so that programs running meanwhile keep the one they loaded.
set -e
dir=${1:-/usr/local/lib}
mkdir -p "$dir"
gcc -shared -fPIC -O2 -Wall $(pkg-config --cflags mono-2) -o "$dir/libole32.so.new" "$(dirname "$0")/ole32.c" -lpthread
mv -f "$dir/libole32.so.new" "$dir/libole32.so"
if [ -z "$1" ]; then ldconfig 2>/dev/null || /sbin/ldconfig; fi
