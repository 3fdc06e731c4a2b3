#!/usr/bin/env bash
# Starts IP Switcher under Mono with the WMI stand-in, from the run folder $IPSWITCHER_RUN
# (default ./run): the working folder that holds netconf.txt, the profiles and wmistate.txt,
# seeded from stubs/wmistate.txt when missing. It builds first (msbuild skips what is up to date).
# windir points at run/windows, the home of the hosts file. Arguments are passed on:
# stubs/start.sh /adm starts admin mode.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
exe="$root/src/bin/Debug/net48/IPSwitcher.exe"
dotnet build -nologo -v q "$root/src/IPSwitcher.vbproj" >&2
run=$(mkdir -p "${IPSWITCHER_RUN:-run}" && cd "${IPSWITCHER_RUN:-run}" && pwd)
[ -f "$run/wmistate.txt" ] || cp "$root/stubs/wmistate.txt" "$run/"
mkdir -p "$run/windows/system32/drivers/etc"
cd "$run"
export windir="$run/windows" MONO_IOMAP=all
exec mono "$exe" "$@"
