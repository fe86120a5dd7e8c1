#!/usr/bin/env bash
# Stand-in for Jw_cad (the CAD system is not on these machines). Like Jw_cad it makes the install
# folder current, writes the selection into jwc_temp.txt there, runs the external transform, then
# reads jwc_temp.txt back; it only prints it and draws nothing. It writes no licence or trial state.
# usage: stubs/jwcad.sh <install folder> <selection file> <exe> [/L|/P]
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
dir=$1 sel=$2 exe=$3
shift 3
# 初回: ビルドした exe、dll と空のデータファイルを入れる(以後は残す)
if [ ! -f "$dir/$exe" ]; then
  dotnet build "$top/001_WindowsAppJwwSolidColorGet/src" -c Release -v q -nologo >&2
  mkdir -p "$dir"
  cp "$top"/001_WindowsAppJwwSolidColorGet/src/bin/Release/net48/{*.exe,*.dll,*.ini} "$dir"
fi
cp "$sel" "$dir/jwc_temp.txt"
run=(mono "$exe" "$@")
[ -n "$DISPLAY" ] || run=(xvfb-run -a "${run[@]}")
(cd "$dir" && MONO_IOMAP=all LANG=ja_JP.UTF-8 "${run[@]}")
echo "== jwc_temp.txt read back by Jw_cad =="
if head -1 "$dir/jwc_temp.txt" | grep -q '^hq'; then echo "(starts with hq: nothing is drawn)"; fi
cat "$dir/jwc_temp.txt"
