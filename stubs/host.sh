#!/usr/bin/env bash
# Stand-in of the host software's install, which can't be had here. Lays out in DIR the registry
# values that the form reads (for Mono under MONO_REGISTRY_PATH), the host's tools (stubs/HostTools,
# under each name that PDIU.vb runs), a seeded policy database and the shell32 stand-in. Given a
# command after DIR, runs it with the environment pointed at that host.
# Usage: stubs/host.sh DIR [COMMAND...]   Setting: PRODUCT_VERSION (default 8.5.4.1234).
set -eu
here=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$1"
dir=$(cd "$1" && pwd)
shift
version=${PRODUCT_VERSION:-8.5.4.1234}
install="$dir/Web Security"

# Each key is a folder, in lower case, holding its values.
value() { printf '<value name="%s" type="string">%s</value>\n' "$1" "$2"; }
key="$dir/registry/LocalMachine/software/websense"
broker="$dir/registry/LocalMachine/system/currentcontrolset/services/websensepolicybroker"
mkdir -p "$key" "$broker"
{ echo '<values>'; value InstallPath "$dir\\Web Security"; value ProductVersion "$version"; echo '</values>'; } >"$key/values.xml"
{ echo '<values>'; value DisplayName "Policy Broker"; echo '</values>'; } >"$broker/values.xml"

# Mono looks a relative name with backslashes up as a file whose name holds them, then runs the
# file at the path with slashes: each tool stands at the latter, with a link of the former name.
dotnet build "$here/HostTools" -nologo -v q -o "$dir/.tools"
for tool in 'bin\pgsetup.exe' 'WebsenseAdmin.exe' 'bin\postgres\bin\psql.exe'; do
  unix=${tool//\\//}
  mkdir -p "$(dirname "$install/$unix")"
  cp "$dir/.tools/HostTools.exe" "$install/$unix"
  chmod +x "$install/$unix"
  [ "$tool" = "$unix" ] || ln -sfn "$unix" "$install/$tool"
done
printf 'PGDMP\nCOPY public."Globals" ("Name", "Value", "Description") FROM stdin;\nVersion\t%s\t\\N\n\\.\n' \
  "${version%.*}" >"$install/policydb.pdb"

mkdir -p "$dir/lib"
gcc -shared -fPIC -o "$dir/lib/libshell32.so" "$here/shell32.c"

[ $# -eq 0 ] && exit 0
export MONO_REGISTRY_PATH="$dir/registry" MONO_IOMAP=all LD_LIBRARY_PATH="$dir/lib${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}" STANDIN_HOST="$dir"
exec "$@"
