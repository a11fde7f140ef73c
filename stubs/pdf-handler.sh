#!/usr/bin/env bash
# Stand-in for the Windows file association of .pdf files (HKEY_CLASSES_ROOT\.pdf -> ProgID ->
# shell\open\command), which Help > User Manual looks up before it opens PDF\XX\BootTools_MXX.pdf.
# Under Mono that lookup reads Mono's file registry (MONO_REGISTRY_PATH, else /etc/mono/registry):
# this script installs Debian's mupdf viewer and registers it there the way a Windows viewer registers
# itself. Run it once, as root.
set -euo pipefail
if ! command -v mupdf >/dev/null 2>&1; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends mupdf
fi
reg="${MONO_REGISTRY_PATH:-/etc/mono/registry}/ClassesRoot"
key() { # key <path under HKCR> <default value>
  set -- "${1,,}" "$2"   # Mono keeps key folders in lower case
  mkdir -p "$reg/$1"
  printf '<values>\n<value name=""\ntype="string">%s</value>\n</values>' "$2" >"$reg/$1/values.xml"
}
key ".pdf" "mupdf.Document"
key "mupdf.Document/shell/open/command" "&quot;$(command -v mupdf)&quot; &quot;%1&quot;"
echo "HKEY_CLASSES_ROOT\\.pdf -> mupdf.Document -> \"$(command -v mupdf)\" \"%1\""
