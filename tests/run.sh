#!/usr/bin/env bash
# Builds ELBEREN and its tests, starts what they need (MariaDB stand-in, SMTP sink, Xvfb, CUPS PDF
# printer) and runs every test; the last line reads "N passed, N failed".
set -e
cd "$(dirname "$0")/.."
need=""
command -v mono >/dev/null || need="$need mono-complete"
command -v xvfb-run >/dev/null || need="$need xvfb xauth"
command -v mariadbd >/dev/null || need="$need mariadb-server"
command -v cupsd >/dev/null || need="$need cups"
[ -x /usr/lib/cups/backend/cups-pdf ] || need="$need printer-driver-cups-pdf"
command -v pdftotext >/dev/null || need="$need poppler-utils"
[ -n "$need" ] && { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null; }
stubs/mariadb.sh ELBEREN >/dev/null
# a PDF printer: CUPS-PDF writes what is printed into ~/PDF
lpstat -r 2>/dev/null | grep -q "is running" || cupsd
lpstat -p PDF >/dev/null 2>&1 || { lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null; lpadmin -d PDF; }
mkdir -p .run
if ! (exec 3<>/dev/tcp/127.0.0.1/2525) 2>/dev/null; then
  python3 -W ignore -u -m smtpd -n -c DebuggingServer 127.0.0.1:2525 > .run/smtp.log 2>&1 &
  echo $! > .run/smtp.pid
  sleep 1
fi
dotnet build tests/Tests.vbproj -v q -nologo 2>&1 | grep -E " error " || true
RUNNER=$(ls -d ~/.nuget/packages/nunit.consolerunner/3.16.3/tools)
cd tests/bin/Debug/net48
set +e
MONO_IOMAP=all xvfb-run -a mono "$RUNNER/nunit3-console.exe" Tests.dll --workers=0 --result=../../../../.run/TestResult.xml "$@" > ../../../../.run/tests.log 2>&1
rc=$?
set -e
cd ../../../..
sed -n '/Errors, Failures/,/^Run Settings/p' .run/tests.log | head -80
grep -E "Test Count" .run/tests.log || { tail -30 .run/tests.log; echo "0 passed, 1 failed"; exit 1; }
python3 - <<'PY'
import xml.etree.ElementTree as E
r=E.parse('.run/TestResult.xml').getroot()
print(f"{r.get('passed')} passed, {int(r.get('failed'))+int(r.get('inconclusive') or 0)} failed")
PY
exit $rc
