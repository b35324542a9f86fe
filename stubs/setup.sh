#!/usr/bin/env bash
# Prepares this machine for the editor and its stand-ins: installs what it lacks (poppler-utils
# lets the tests read printed PDFs), starts CUPS with a PDF printer (cups-pdf writes to ~/PDF)
# as the default printer, and registers the browser stand-in as Mono's
# HKEY_CLASSES_ROOT\HTTP\shell\open\command. Run after the build.
set -euo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"
SUDO=""; [ "$(id -u)" -ne 0 ] && SUDO="sudo"
missing=()
for pkg in mono-complete libgdiplus xvfb xauth cups printer-driver-cups-pdf cups-client poppler-utils; do
  dpkg -s "$pkg" >/dev/null 2>&1 || missing+=("$pkg")
done
if [ ${#missing[@]} -gt 0 ]; then
  $SUDO apt-get update -qq
  DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y -qq "${missing[@]}" >/dev/null
fi
# lpstat -r answers 0 whether or not the scheduler runs: read what it says.
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
  $SUDO /usr/sbin/cupsd
  for _ in $(seq 20); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
fi
if ! lpstat -p PDF >/dev/null 2>&1; then
  $SUDO lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E
  $SUDO lpadmin -d PDF
fi
# Mono keeps HKEY_CLASSES_ROOT under /etc/mono/registry/ClassesRoot, with lower-case key names.
key=/etc/mono/registry/ClassesRoot/http/shell/open/command
$SUDO mkdir -p "$key"
printf '<values>\n<value name="" type="string">"%s" "%%1"</value>\n</values>\n' \
  "$root/stubs/Browser/bin/Debug/net48/Browser.exe" | $SUDO tee "$key/values.xml" >/dev/null
