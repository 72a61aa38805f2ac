#!/bin/sh
# Stand-in for Windows' file associations. The program opens AlraTixReadMe.doc (帮助 -> 如何使用)
# and each exported .xls with the program that the registry associates with the file's extension;
# under Mono that registry lives in /etc/mono/registry. This writes the entries for .doc and .xls
# there (class name, then Shell\Open\Command), pointing at a Debian program that opens them:
# LibreOffice when no other is named.   Usage: sh stubs/register-file-types.sh [/path/to/program]
set -eu
app=${1:-$(command -v libreoffice || command -v soffice || true)}
[ -n "$app" ] || { echo "No program opens .doc and .xls here: install libreoffice, or name one." >&2; exit 1; }
root=/etc/mono/registry/ClassesRoot
entry() {
  mkdir -p "$root/$1"
  printf '<values>\n<value name=""\ntype="string">%s</value>\n</values>\n' "$2" > "$root/$1/values.xml"
}
for ext in doc xls; do
  entry ".$ext" "alratix.$ext"
  entry "alratix.$ext/shell/open/command" "\"$app\" \"%1\""
done
