#!/usr/bin/env bash
# Builds ELBEREN, starts the MariaDB stand-in (stubs/mariadb.sh) and runs the program under Mono.
# Writes ELBEREN.ini beside the program, pointing at the stand-in, when there is none.
set -e
cd "$(dirname "$0")"
command -v mono >/dev/null || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb >/dev/null; }
dotnet build src/ELBEREN.vbproj -v q -nologo >/dev/null
stubs/mariadb.sh ELBEREN
BIN=src/bin/Debug/net48
[ -f $BIN/ELBEREN.ini ] || printf '[BaseDados]\nServidor=127.0.0.1\nBaseDados=ELBEREN\nUtilizador=elberen\nPassword=elberen\n[ERP]\nEmpresa=DEMO\n' > $BIN/ELBEREN.ini
export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then mono $BIN/ELBEREN.exe; else xvfb-run -a mono $BIN/ELBEREN.exe; fi
