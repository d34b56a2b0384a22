#!/usr/bin/env bash
# Starts one program of the shipment, with what it needs (PostgreSQL and the SQL Server stand-in):
#   ./start.sh setup   the setup 初期設定 (002_part)
#   ./start.sh notes   the computer notes 管理者のノート (001_computer, main form kihon)
#   ./start.sh pb      the computer department system 电脑部应用系统 (PowerBuilder program, console host)
# The setup and the computer notes share the working folder ./work (computerDB.xml). The window shows
# on $DISPLAY; without one, an Xvfb is started on :99 (take a look with `DISPLAY=:99 import -window root x.png`);
# fonts.conf draws the fonts their forms name (MS UI Gothic, ＭＳ ゴシック) with the IPA Gothic fonts.
# pb creates its databases gyfront, gyback, lgfront, lgback, demo on first start (stubs/pbhost/db.sh) and
# reads the user's actions from the terminal (syntax at the top of stubs/pbhost/Program.cs).
set -e
case "${1:-}" in
  setup|notes|pb) ;;
  *) echo "usage: $0 setup | notes | pb" >&2; exit 2 ;;
esac
cd "$(dirname "$0")"
root=$PWD
export SQLSERVER_STUB_START="$root/stubs/sqlserver/start.sh"
bash stubs/sqlserver/start.sh
mkdir -p work
build() { local out; out=$(dotnet build "$1" -nologo -v q 2>&1) || { echo "$out" >&2; return 1; }; }
display() {
  export FONTCONFIG_FILE="$root/fonts.conf"   # the forms' Japanese fonts, drawn with the IPA Gothic fonts
  if [ -z "${DISPLAY:-}" ]; then
    export DISPLAY=:99
    if [ ! -S /tmp/.X11-unix/X99 ]; then
      Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
      for _ in $(seq 1 50); do [ -S /tmp/.X11-unix/X99 ] && break; sleep 0.1; done
    fi
  fi
}
case "$1" in
  setup)
    build 002_part/src/part.vbproj
    build stubs/SQLEXPR32_JPN/SQLEXPR32_JPN.csproj
    cp stubs/SQLEXPR32_JPN/bin/Debug/net48/SQLEXPR32_JPN.EXE work/
    display
    cd work && exec mono "$root/002_part/src/bin/Debug/net48/part.exe" ;;
  notes)
    build 001_computer/src/App.vbproj
    display
    cd work && exec mono "$root/001_computer/src/bin/Debug/net48/computer.exe" ;;
  pb)
    bash stubs/pbhost/db.sh
    build stubs/pbhost/pbhost.csproj
    cd work && exec mono "$root/stubs/pbhost/bin/Debug/net48/pbhost.exe" ;;
esac
