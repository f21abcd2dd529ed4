#!/bin/sh
# Builds the native stand-ins:
#   libkernel32.so   (Windows profile API)  into OUTDIR, beside Kakebo.exe
#   libaccessodbc.so (Access ODBC driver)   into the system's ODBC driver
#                    folder, registered in odbcinst.ini as
#                    "Microsoft Access Driver (*.mdb)"
# Needs (Debian): gcc unixodbc unixodbc-dev libsqliteodbc odbcinst; run as
# root for the driver install.
# Usage: stubs/build-native.sh OUTDIR
set -e

if [ $# -ne 1 ]; then
    echo "usage: $0 OUTDIR" >&2
    exit 2
fi
OUTDIR=$1
HERE=$(cd "$(dirname "$0")" && pwd)
CC=${CC:-gcc}
CFLAGS=${CFLAGS:--O2 -Wall}

MULTIARCH=$(dpkg-architecture -qDEB_HOST_MULTIARCH 2>/dev/null || $CC -print-multiarch)
ODBCDIR=/usr/lib/$MULTIARCH/odbc
SQLITE_DRIVER=$ODBCDIR/libsqlite3odbc.so
DRIVER_NAME="Microsoft Access Driver (*.mdb)"

if [ ! -e "$SQLITE_DRIVER" ]; then
    echo "$SQLITE_DRIVER not found: install libsqliteodbc" >&2
    exit 1
fi
if [ ! -e /usr/include/sql.h ]; then
    echo "/usr/include/sql.h not found: install unixodbc-dev" >&2
    exit 1
fi

mkdir -p "$OUTDIR"
$CC $CFLAGS -shared -fPIC -o "$OUTDIR/libkernel32.so" "$HERE/kernel32/kernel32.c"

BUILD=$(mktemp -d)
trap 'rm -rf "$BUILD"' EXIT
$CC $CFLAGS -shared -fPIC -o "$BUILD/libaccessodbc.so" "$HERE/accessodbc/accessodbc.c" \
    -DSQLITE_DRIVER="\"$SQLITE_DRIVER\"" \
    -L"$ODBCDIR" -Wl,--no-as-needed -l:libsqlite3odbc.so -Wl,-rpath,"$ODBCDIR" \
    -ldl -lpthread
install -m 644 "$BUILD/libaccessodbc.so" "$ODBCDIR/libaccessodbc.so"

# Register the driver once; a registration naming another library is replaced.
if ! odbcinst -q -d -n "$DRIVER_NAME" 2>/dev/null | grep -qx "Driver=$ODBCDIR/libaccessodbc.so"; then
    cat > "$BUILD/driver.ini" <<EOF
[$DRIVER_NAME]
Description=Access .mdb files as SQLite databases (Kakebo stand-in)
Driver=$ODBCDIR/libaccessodbc.so
EOF
    odbcinst -i -d -r -f "$BUILD/driver.ini" >/dev/null
fi
odbcinst -q -d -n "$DRIVER_NAME" >/dev/null
echo "built $OUTDIR/libkernel32.so, installed $ODBCDIR/libaccessodbc.so as \"$DRIVER_NAME\""
