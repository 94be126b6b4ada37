#!/bin/bash
# Starts WinComeleo as a user does: the stand-in server (stubs/Server) on 127.0.0.1:8085 with the
# sample server database, then the program under Mono, under Xvfb where no display is set.
# The registry is pointed at the stand-in server where it names no server yet. The server (and the
# display start.sh made) stay until the last program process of this start has ended: the program
# restarts itself after a download, and the new process stays in this process group.
set -e
cd "$(dirname "$0")"
# What a clean machine lacks: Mono, Xvfb, and the viewers xdg-open hands the printed files to.
need=""
for p in mono:mono-complete pgrep:procps xvfb-run:xvfb xauth:xauth xdg-open:xdg-utils mupdf:mupdf dillo:dillo; do
  command -v "${p%%:*}" >/dev/null || need="$need ${p#*:}"
done
[ -e /usr/share/fonts/truetype/dejavu/DejaVuSans.ttf ] || need="$need fonts-dejavu-core"
[ -e /usr/share/i18n/locales/de_DE ] || need="$need locales"
[ -z "$need" ] || { apt-get update -qq && apt-get install -y -qq $need >/dev/null; }
locale -a | grep -qx de_DE.utf8 || localedef -i de_DE -f UTF-8 de_DE.UTF-8
[ -n "$DISPLAY" ] || exec xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" bash "$PWD/start.sh" "$@"
bin=$PWD/007_WinComeleo/src/WinComeleo/bin/Debug
[ -e "$bin/WinComeleo_V4.exe" ] || dotnet build WinComeleo.slnx -nologo -v q -clp:ErrorsOnly
export MONO_IOMAP=all
# The program is written for a German Windows: prices and dates are read with the current culture.
unset LC_ALL; export LANG=de_DE.UTF-8
export SERVER_DATABASE_FOLDER="${SERVER_DATABASE_FOLDER:-$HOME/.config/winCOMELEO/ServerDatabase}"
mkdir -p "$SERVER_DATABASE_FOLDER"
[ -e "$SERVER_DATABASE_FOLDER/CSCOMELEO.sqlite" ] || mono stubs/Data/bin/Debug/DataStandIn.exe "$SERVER_DATABASE_FOLDER/CSCOMELEO.sqlite"
csharp -e '
var root = @"SOFTWARE\COMELEO systems\winCOMELEO\1.0";
foreach (var name in new[] { root, root + @"\COMELEO" }) {
  var k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(name);
  if (k.GetValue("ServiceServerAddress") == null) {
    k.SetValue("ServerAddress", "127.0.0.1:8085"); k.SetValue("ServiceServerAddress", "127.0.0.1:8085"); k.SetValue("ServerPort", "1433");
  }
  if (k.GetValue("Benutzer") == null) { k.SetValue("Kunde", "COMELEO"); k.SetValue("Benutzer", "anna"); k.SetValue("Passwort", "anna-pw"); }
  k.Flush(); k.Close();
}' || [ -s "$HOME/.mono/registry/CurrentUser/software/comeleo systems/wincomeleo/1.0/comeleo/values.xml" ]
mkdir -p "$SERVER_DATABASE_FOLDER/../updates"
mono stubs/Server/bin/Debug/Server.exe 8085 "$SERVER_DATABASE_FOLDER" stubs/Server/files "$SERVER_DATABASE_FOLDER/../updates" &
server=$!
trap 'kill $server' EXIT
cd "$bin"
status=0
mono WinComeleo_V4.exe "$@" || status=$?
while pgrep -g "$(ps -o pgid= $$ | tr -d ' ')" -f WinComeleo_V4.exe >/dev/null; do sleep 1; done
exit $status
